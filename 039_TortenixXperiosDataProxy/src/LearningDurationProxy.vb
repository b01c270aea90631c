' Keeps a local SQLite table of learning-duration records and passes list, item, update and sync
' requests to a remote API service through base-class helpers. UseMasterDatabase picks the table
' name for every local method: "tblLearningDuration", or the same name with "Master" appended.
' ValidateLocalTable should run before the other local methods, because it creates or rebuilds
' that table at the expected version. The sync methods each open their own DatabaseConnection and
' transaction, and RecordInSync decides whether a row is stamped as already synced or as locally
' changed. Local failures come back as reply contexts whose Success is False and whose
' ErrorContext describes the exception.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json.Linq
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.ErrorManagement
Imports Tortenix.Xperios.Models
Imports System.Reflection
Imports System.Runtime.CompilerServices

Public Class LearningDurationProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets no flags, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep whatever
    ''' values the base class gives them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True in this overload but to False in the overload
    ''' without a key, so picking a constructor also changes how remote calls are routed.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, so any key the remote calls need must come from the base class or be set
    ''' later.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "LocalDatabase Methods"

    ''' <summary>
    ''' ReplyObject is True when the table already existed at VersionNo. It is False when the
    ''' table was dropped and recreated in this call. Success is False when the version read,
    ''' the existence check, the drop or a create statement failed.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        ' ReplyObject starts as True and is only changed once the table has been rebuilt. When the
        ' stored version and the table both match, the caller gets True without any SQL being run.
        Dim Context As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The schema version this code expects. Any stored version that differs from it, higher or
        ' lower, makes the check below drop and recreate the table.
        Dim VersionNo As Integer = 1
        Dim tableName = "tblLearningDuration"
        If (Me.UseMasterDatabase) Then
            tableName &= "Master"
        End If
        Using dbConnection As New DatabaseConnection
            ' The version is read before the existence check. If the read fails, its error is
            ' re-wrapped as a Boolean reply and the method stops without touching the table.
            Dim VersionResponse As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, dbConnection.Connection)
            If (VersionResponse.Success = False) Then
                Return VersionResponse.AsServerObjectReplyContext(False)
            End If
            Dim TableExistResponse = LocalDatabase.TableExists(tableName, dbConnection.Connection)
            If (TableExistResponse.Success = False) Then
                Return TableExistResponse
            End If
            ' Worked cases: stored version 0 with the table present means drop, then create.
            ' Version 1 with the table missing means create only. Version 1 with the table present
            ' means no change, and ReplyObject stays True.
            If (VersionResponse.ReplyObject <> VersionNo OrElse TableExistResponse.ReplyObject = False) Then
                If (TableExistResponse.ReplyObject) Then
                    ' The drop is only attempted when the table exists, so a missing table never
                    ' produces a failed DROP statement.
                    Dim DropTableResponse = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", dbConnection.Connection)
                    If (DropTableResponse.Success = False) Then
                        Context.Success = False
                        Context.ErrorContext = DropTableResponse.ErrorContext
                        Return Context
                    End If
                End If

                ' GetCreateSQLite can return several statements for the chosen variant. They run
                ' in list order outside any transaction, so a failure part way leaves the earlier
                ' statements applied.
                Dim SQLList As List(Of String) = Models.LearningDurationModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each SQL In SQLList
                    Dim CreateTableResponse = LocalDatabase.ExecuteLocalSQL(SQL, dbConnection.Connection)
                    If (CreateTableResponse.Success = False) Then
                        Context.Success = False
                        Context.ErrorContext = CreateTableResponse.ErrorContext
                        Return Context
                    End If
                Next
                ' False tells the caller that the table was rebuilt in this call and did not carry
                ' over from an earlier one.
                Context.ReplyObject = False
            End If
        End Using
        Return Context
    End Function

    ''' <summary>
    ''' Maps one reader row onto a lookup model, so the reader must expose all four columns. The key
    ''' is stored as text and parsed with Guid.Parse, which throws on malformed text. CBool accepts
    ''' the integer 0/1 that SQLite returns for booleans.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKLearningDurationModel
        Return New LKLearningDurationModel With
        {
            .LearningDuration = Guid.Parse(CStr(sdr("LearningDuration"))),
            .LearningDurationDsc = CStr(sdr("LearningDurationDsc")),
            .Position = CInt(sdr("Position")),
            .Archive = CBool(sdr("Archive"))
        }
    End Function

    ''' <summary>
    ''' Returns a SELECT of every column with no filter or ordering. LearningDurationLookupAsync
    ''' appends its own where and order by clauses straight after this text.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName = "tblLearningDuration"
        If (Me.UseMasterDatabase) Then
            tableName &= "Master"
        End If
        Return "Select * from " & tableName & ""
    End Function

    ''' <summary>
    ''' Upserts every model inside one transaction. For each model, a key lookup decides between
    ''' UPDATE and INSERT, and the three commands are built once and reused for every model. With
    ''' RecordInSync True, ModifiedDateTime is null and LastSyncDateTime is now. With RecordInSync
    ''' False, ModifiedDateTime is now and the model's own LastSyncDateTime is kept. Timestamps are
    ''' stored as local-time text in the form yyyy-MM-dd HH:mm:ss.fff.
    ''' </summary>
    Public Async Function UpdateLearningDurationListToSyncAsync(ByVal RecordInSync As Boolean, ByVal LearningDurationModels As List(Of LearningDurationModel)) As Task(Of ServerReplyContext)

        Dim Context As New ServerReplyContext
        Dim tableName As String = "tblLearningDuration"
        If (Me.UseMasterDatabase) Then
            tableName &= "Master"
        End If
        Using DBConnect As New DatabaseConnection
            ' Commit is only reached after the whole loop succeeds. The catch returns before
            ' Commit, so disposing the uncommitted transaction discards every write made for
            ' earlier models in the list.
            Using trans = DBConnect.Connection.BeginTransaction(True)

                Try

                    Using CheckCommand As New SqliteCommand($"Select [LearningDuration] from {tableName} where LearningDuration = @LearningDuration", DBConnect.Connection, trans)
                        CheckCommand.CommandType = CommandType.Text
                        ' The key is written back with its own value. RecordDeleted is not in the
                        ' SET list, so updating a soft-deleted row leaves it hidden from lookups.
                        Using UpdateCommand As New SqliteCommand($"Update {tableName} Set [LearningDuration] = @LearningDuration,[LearningDurationDsc] = @LearningDurationDsc,[Position] = @Position,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [LearningDuration]= @LearningDuration", DBConnect.Connection, trans)
                            UpdateCommand.CommandType = CommandType.Text
                            ' New rows always get RecordDeleted 0, which makes them visible to
                            ' lookups, since those filter on RecordDeleted = 0.
                            Using InsertCommand As New SqliteCommand($"Insert into {tableName}([LearningDuration],[LearningDurationDsc],[Position],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@LearningDuration,@LearningDurationDsc,@Position,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", DBConnect.Connection, trans)
                                InsertCommand.CommandType = CommandType.Text
                                For Each model In LearningDurationModels
                                    Dim Exists As Boolean = False
                                    ' The same command objects serve every model, so clearing the
                                    ' parameters first stops AddWithValue from piling up
                                    ' duplicates of the previous model's values.
                                    CheckCommand.Parameters.Clear()
                                    ' The key is bound as Guid text, the same form used for
                                    ' inserts and deletes, so comparisons match stored rows.
                                    CheckCommand.Parameters.AddWithValue("@LearningDuration", model.LearningDuration.ToString())
                                    ' Any returned row marks the model as existing. The loop also
                                    ' drains the reader, which must be disposed before the next
                                    ' command runs on this connection.
                                    Using sdr = Await CheckCommand.ExecuteReaderAsync
                                        While sdr.Read()
                                            Exists = True
                                        End While
                                    End Using
                                    If (Exists) Then
                                        UpdateCommand.Parameters.Clear()
                                        UpdateCommand.Parameters.AddWithValue("@LearningDuration", model.LearningDuration.ToString())
                                        UpdateCommand.Parameters.AddWithValue("@LearningDurationDsc", model.LearningDurationDsc)
                                        UpdateCommand.Parameters.AddWithValue("@Position", model.Position)
                                        UpdateCommand.Parameters.AddWithValue("@Archive", model.Archive)
                                        If (RecordInSync) Then
                                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        Else
                                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                        End If
                                        Await UpdateCommand.ExecuteNonQueryAsync()
                                    Else
                                        InsertCommand.Parameters.Clear()
                                        InsertCommand.Parameters.AddWithValue("@LearningDuration", model.LearningDuration.ToString())
                                        InsertCommand.Parameters.AddWithValue("@LearningDurationDsc", model.LearningDurationDsc)
                                        InsertCommand.Parameters.AddWithValue("@Position", model.Position)
                                        InsertCommand.Parameters.AddWithValue("@Archive", model.Archive)
                                        If (RecordInSync) Then
                                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        Else
                                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                        End If
                                        Await InsertCommand.ExecuteNonQueryAsync()
                                    End If
                                Next
                            End Using
                        End Using
                    End Using
                Catch ex As Exception
                    Context.Success = False
                    Context.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    ' Besides the exception details, the error carries the connection string,
                    ' which shows which local database file was in use.
                    Context.ErrorContext.AdditionalInformation = "Connection String : " & DBConnect.Connection.ConnectionString
                    Return Context
                End Try
                trans.Commit()
            End Using
        End Using
        Return Context
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is physically deleted. Otherwise RecordDeleted is set to 1,
    ''' so lookups stop returning the row while it stays in the table. A command failure is recorded
    ''' in Context together with the command text from DocumentSQLiteCommand.
    ''' </summary>
    Public Async Function DeleteLearningDurationToSyncAsync(ByVal RecordInSync As Boolean, ByVal LearningDuration As Guid) As Task(Of ServerReplyContext)
        Dim Context As New ServerReplyContext
        Dim tableName As String = "tblLearningDuration"
        If (Me.UseMasterDatabase) Then
            tableName &= "Master"
        End If
        Using DBConnect As New DatabaseConnection
            Using trans = DBConnect.Connection.BeginTransaction(True)

                If (RecordInSync) Then
                    Using cmd As New SqliteCommand("Delete from " & tableName & " where [LearningDuration] = @LearningDuration", DBConnect.Connection, trans)
                        Try
                            cmd.CommandType = Data.CommandType.Text
                            cmd.Parameters.AddWithValue("@LearningDuration", LearningDuration.ToString)
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Context.Success = False
                            Context.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            Context.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [LearningDuration] = @LearningDuration", DBConnect.Connection, trans)
                        Try
                            cmd.CommandType = Data.CommandType.Text
                            cmd.Parameters.AddWithValue("@LearningDuration", LearningDuration.ToString)
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Context.Success = False
                            Context.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            Context.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If

                trans.Commit()
            End Using
        End Using
        Return Context
    End Function

    ''' <summary>
    ''' Same choice between hard delete and soft delete as the single-key version, but one statement
    ''' covers every key through an IN list built from the keys.
    ''' </summary>
    Public Async Function DeleteLearningDurationListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncLearningDurationGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim Context As New ServerReplyContext
        Dim tableName As String = "tblLearningDuration"
        If (Me.UseMasterDatabase) Then
            tableName &= "Master"
        End If
        Dim guids As String = ""
        ' A comma goes before every key except the first, and each key is quoted as Guid text. Two
        ' keys A and B give 'A','B'.
        For Each syncLearningDurationGuid In syncLearningDurationGuids
            If (guids <> "") Then
                guids &= ","
            End If
            guids &= "'" & syncLearningDurationGuid.ToString & "'"
        Next
        Using DBConnect As New DatabaseConnection
            Using trans = DBConnect.Connection.BeginTransaction(True)

                If (RecordInSync) Then
                    Using cmd As New SqliteCommand("Delete from " & tableName & " where [LearningDuration] In (" & guids & ")", DBConnect.Connection, trans)
                        Try
                            cmd.CommandType = Data.CommandType.Text
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Context.Success = False
                            Context.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            Context.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [LearningDuration] In (" & guids & ")", DBConnect.Connection, trans)
                        Try
                            cmd.CommandType = Data.CommandType.Text
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Context.Success = False
                            Context.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            Context.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                trans.Commit()
            End Using
        End Using
        Return Context

    End Function

#End Region

#Region "API Service Methods"

#Region "Lookup Methods"

    ''' <summary>
    ''' Builds the lookup SQL in three parts: LookupSQL, then a where clause that always excludes
    ''' soft-deleted rows, then a sort order. If GetLookupListSortOrder returns nothing, the sort
    ''' defaults to the description column.
    ''' </summary>
    Public Async Function LearningDurationLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKLearningDurationModel))

        Dim Context As New ServerLKModelListReplyContext(Of LKLearningDurationModel)
        Dim modelList As New List(Of LKLearningDurationModel)
        Dim TableName = "tblLearningDuration"
        If (Me.UseMasterDatabase) Then
            TableName &= "Master"
        End If
        Dim SortOrder As String = ""
        Dim SQL As String
        SortOrder = Me.GetLookupListSortOrder()
        If (SortOrder = "") Then
            ' Any sort order is appended as raw text, so a non-empty value from
            ' GetLookupListSortOrder must itself begin with "order by".
            SortOrder = "order by " & TableName & ".LearningDurationDsc"
        End If
        SQL = Me.LookupSQL
        If (Predicate = "") Then
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' The predicate sits in parentheses so that an OR inside it cannot escape the
            ' RecordDeleted filter. Predicate "X" gives: Select * from tblLearningDuration where
            ' (X) and tblLearningDuration.RecordDeleted = 0 order by
            ' tblLearningDuration.LearningDurationDsc.
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If
        Using DBConnect As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, DBConnect.Connection)
                Try
                    cmd.CommandType = Data.CommandType.Text

                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read()
                            modelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is only assigned on success. On failure the context carries the
                    ' error plus the command text, and the rows read so far are not returned.
                    Context.ModelList = modelList
                    Return Context

                Catch ex As Exception
                    Context.Success = False
                    Context.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    Context.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return Context
                End Try

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reuses the list lookup with a predicate on the key column. The Guid interpolates in the same
    ''' text form used by the write methods. FirstOrDefault yields Nothing when the key is absent or
    ''' soft-deleted.
    ''' </summary>
    Public Async Function LearningDurationLookupItemAsync(ByVal LearningDuration As Guid) As Task(Of ServerLKModelReplyContext(Of LKLearningDurationModel))

        Dim Context As New ServerLKModelReplyContext(Of LKLearningDurationModel)
        Dim TableName = "tblLearningDuration"
        If (Me.UseMasterDatabase) Then
            TableName &= "Master"
        End If
        Dim LKList = Await Me.LearningDurationLookupAsync($"{TableName}.LearningDuration = '{LearningDuration}'")
        If (LKList.Success) Then
            Context.Model = LKList.ModelList.FirstOrDefault
        Else
            Context.SetError(LKList.ErrorContext)
        End If
        Return Context
    End Function

#End Region

    ''' <summary>
    ''' Sends paging and the archive flag as a query string. Booleans interpolate as True or False,
    ''' and the defaults request the first 10000 records.
    ''' </summary>
    Public Async Function GetLearningDurationModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of LearningDurationModel))

        Dim Params As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of LearningDurationModel)("LearningDuration/GetLearningDurationModelList", Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one record from the remote service, identified by key in the query string.
    ''' </summary>
    Public Async Function GetLearningDurationModelAsync(ByVal LearningDuration As Guid) As Task(Of ServerModelReplyContext(Of LearningDurationModel))

        Dim Params As String = $"LearningDuration={LearningDuration}"
        Return Await Me.GetModelAsync(Of LearningDurationModel)("LearningDuration", Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Change tracking is only reset after the remote update succeeds. A failed call leaves the
    ''' model marked as changed, so it can be sent again.
    ''' </summary>
    Public Async Function UpdateLearningDurationModelAsync(ByVal LearningDurationModel As LearningDurationModel) As Task(Of ServerReplyContext)

        Dim Context = Await Me.UpdateModelAsync(Of LearningDurationModel)("LearningDuration", LearningDurationModel).ConfigureAwait(False)
        If (Context.Success) Then
            LearningDurationModel.AcceptAllChanges()
        End If
        Return Context
    End Function

    Public Async Function UpdateLearningDurationModelListAsync(ByVal LearningDurationModels As List(Of LearningDurationModel)) As Task(Of ServerReplyContext)

        Dim Context As ServerReplyContext
        If (LearningDurationModels.Count > 0) Then
            ' Only added, modified or deleted models are sent. Of five models with two modified,
            ' two go to the service and only those two have their changes accepted. If none have
            ' changed, an empty list is still sent.
            Dim updateLearningDurationModels As List(Of LearningDurationModel) = LearningDurationModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Context = Await Me.UpdateModelListAsync(Of LearningDurationModel)("LearningDuration", updateLearningDurationModels).ConfigureAwait(False)
            If (Context.Success) Then
                For Each Model In updateLearningDurationModels
                    Model.AcceptAllChanges()
                Next
            End If
        Else
            ' An empty input list makes no remote call and returns a new, default reply context.
            Context = New ServerReplyContext
        End If
        Return Context
    End Function

    ''' <summary>
    ''' Passes the sync window, paging, customer, owner and split mode straight to the base helper
    ''' for the "LearningDuration" resource.
    ''' </summary>
    Public Async Function GetLearningDurationToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of LearningDurationModel))

        Return Await Me.GetToSyncAsync(Of LearningDurationModel)("LearningDuration", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

#End Region
    ''' <summary>
    ''' Wraps the single model in a one-element list, so it goes through the same
    ''' check-then-update-or-insert path and transaction as the list method.
    ''' </summary>
    Public Async Function UpdateLearningDurationToSyncAsync(ByVal RecordInSync As Boolean, ByVal LearningDurationModel As LearningDurationModel) As Task(Of ServerReplyContext)
        Return Await UpdateLearningDurationListToSyncAsync(RecordInSync, New List(Of LearningDurationModel) From {LearningDurationModel})
    End Function
End Class
