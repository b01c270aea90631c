' Keeps a local SQLite table of teacher activity types in step with a remote service, and serves
' lookups from that table. Each method picks its table from UseMasterDatabase, adding a "Master"
' suffix, so every local query on one instance hits the same table. ValidateLocalTable creates or
' rebuilds that table when its stored schema version differs from the supported one, and the local
' reads and writes rely on it. Sync writes mark each row through ModifiedDateTime and
' LastSyncDateTime as either in step with the server or changed locally. Deletes are hard or soft
' depending on the same RecordInSync flag. Remote reads and writes go to the base proxy's generic
' helpers by endpoint name.
Imports System.Net.Http
Imports System.Text.Json
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models


Partial Public Class TeacherActivityTypeProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep whatever
    ''' values the base class gives them.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' When an API key is given, UseUnauthorisedAPIService defaults to True, the opposite of the
    ''' key-less overload below.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub


    ''' <summary>
    ''' Leaves APIKey untouched, and UseUnauthorisedAPIService defaults to False here.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Makes sure the local table matches the supported schema version. ReplyObject is True when
    ''' the existing table was kept and False when it was dropped and/or created. A failed step
    ''' returns Success False and stops at once.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim ReplyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim localTableName = "tblTeacherActivityType"
        If UseMasterDatabase Then localTableName &= "Master"


        Using ld As New DatabaseConnection
            ' Any stored version other than this number causes the table to be dropped and created
            ' again from the model's create SQL.
            Const supportedObjectVersion As Integer = 3
            Dim ReplyParmaters = LocalDatabase.GetLocalObjectVersionNo(localTableName, ld.Connection)
            If Not ReplyParmaters.Success Then
                ' A failed version read is turned into a Boolean reply whose ReplyObject is False.
                ReplyContext = ReplyParmaters.AsServerObjectReplyContext(Of Boolean)(False)
                Return ReplyContext
            End If
            Dim tableExists = LocalDatabase.TableExists(localTableName, ld.Connection)
            ' The existence check already has the right reply type, so a failure in it is passed
            ' back unchanged.
            If Not tableExists.Success Then Return tableExists

            ' The table is kept only when both checks hold, for example version 3 and an existing
            ' table. ReplyObject is still True from its initialiser in that case.
            If ReplyParmaters.ReplyObject = supportedObjectVersion AndAlso tableExists.ReplyObject = True Then Return ReplyContext
            If tableExists.ReplyObject = True Then
                ' Dropping the table discards every local row, including rows whose
                ' ModifiedDateTime marks changes not yet sent to the server.
                Dim dropReply = LocalDatabase.ExecuteLocalSQL($"Drop table {localTableName}", ld.Connection)
                If Not dropReply.Success Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = dropReply.ErrorContext
                    Return ReplyContext
                End If
            End If

            ' GetCreateSQLite returns one or more statements that run in order on the same
            ' connection. The first failing statement ends the method, which can leave only part
            ' of the schema in place.
            Dim SQL = Tortenix.Xperios.Models.TeacherActivityTypeModel.GetCreateSQLite(UseMasterDatabase)

            For Each s In SQL
                Dim createReply = LocalDatabase.ExecuteLocalSQL(s, ld.Connection)
                If Not createReply.Success Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = createReply.ErrorContext
                    Return ReplyContext
                End If
            Next
            ' Tells the caller the table was rebuilt rather than reused.
            ReplyContext.ReplyObject = False
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Maps the reader's current row to a lookup model. The key column must hold text that
    ''' Guid.Parse accepts. A parse failure throws, and TeacherActivityTypeLookupAsync's catch turns
    ''' that into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTeacherActivityTypeModel
        Dim lm As New LKTeacherActivityTypeModel With {
                    .TeacherActivityType = Guid.Parse(sdr("TeacherActivityType")),
                    .TeacherActivityTypeDsc = sdr("TeacherActivityTypeDsc"),
                    .TeacherActivityCategory = sdr("TeacherActivityCategory"),
                    .Archive = sdr("Archive")
                }
        Return lm
    End Function

    ''' <summary>
    ''' Carries no WHERE or ORDER BY. TeacherActivityTypeLookupAsync appends the RecordDeleted
    ''' filter and the sort order.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim localTableName = "tblTeacherActivityType"
        If UseMasterDatabase Then localTableName &= "Master"
        Return $"Select * from {localTableName}"
    End Function

#Region "Update to Sync Handlers"


    ''' <summary>
    ''' Writes each model to the local table as an upsert: a key lookup decides between UPDATE and
    ''' INSERT. The whole list runs in one transaction, and the first failing item returns before
    ''' the commit.
    ''' </summary>
    Public Async Function UpdateTeacherActivityTypeListToSyncAsync(RecordInSync As Boolean, TeacherActivityTypeModels As List(Of TeacherActivityTypeModel)) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext
        Dim toCRUDTableName = "tblTeacherActivityType"
        If UseMasterDatabase Then toCRUDTableName &= "Master"

        Using ld As New DatabaseConnection()
            ' A deferred transaction around the whole list. The Using disposes it uncommitted on
            ' any early Return, so the batch is all or nothing.
            Using t = ld.Connection.BeginTransaction(True)
                Try
                    ' The three commands are built once and reused for every item, which is why
                    ' each branch clears its parameters before adding them again.
                    Dim CheckSQL As New SqliteCommand($"Select [TeacherActivityType] from {toCRUDTableName} where TeacherActivityType = @TeacherActivityType", ld.Connection, t)
                    CheckSQL.CommandType = Data.CommandType.Text
                    Dim UpdateSQL As New SqliteCommand($"Update {toCRUDTableName} Set [TeacherActivityType] = @TeacherActivityType,[TeacherActivityTypeDsc] = @TeacherActivityTypeDsc,[TeacherActivityCategory] = @TeacherActivityCategory,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeacherActivityType]= @TeacherActivityType", ld.Connection, t)
                    UpdateSQL.CommandType = Data.CommandType.Text
                    Dim InsertSQL As New SqliteCommand($"Insert into {toCRUDTableName}([TeacherActivityType],[TeacherActivityTypeDsc],[TeacherActivityCategory],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeacherActivityType,@TeacherActivityTypeDsc,@TeacherActivityCategory,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", ld.Connection, t)
                    InsertSQL.CommandType = Data.CommandType.Text
                    For Each item In TeacherActivityTypeModels
                        Dim exists As Boolean = False
                        CheckSQL.Parameters.Clear()
                        ' The key is bound as Guid.ToString text, lowercase with hyphens. It
                        ' matches only if stored keys use that same text form.
                        CheckSQL.Parameters.AddWithValue("@TeacherActivityType", item.TeacherActivityType.ToString)
                        Try
                            Using sdr = Await CheckSQL.ExecuteReaderAsync
                                ' Any returned row counts as existing. The loop only drains the
                                ' reader so the Using can close it before the next command runs on
                                ' the connection.
                                While sdr.Read
                                    exists = True
                                End While
                            End Using
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckSQL)
                            Return ReplyContext
                        End Try
                        ' An update leaves RecordDeleted as it is, so a soft-deleted row stays
                        ' deleted. Only a new insert forces RecordDeleted to 0.
                        If exists Then
                            UpdateSQL.Parameters.Clear()
                            Try
                                UpdateSQL.Parameters.AddWithValue("@TeacherActivityType", item.TeacherActivityType.ToString)

                                UpdateSQL.Parameters.AddWithValue("@TeacherActivityTypeDsc", item.TeacherActivityTypeDsc)

                                UpdateSQL.Parameters.AddWithValue("@TeacherActivityCategory", item.TeacherActivityCategory)

                                UpdateSQL.Parameters.AddWithValue("@Archive", item.Archive)

                                ' In sync, ModifiedDateTime is cleared and LastSyncDateTime is
                                ' stamped with local time to the millisecond. This marks the row
                                ' as matching the server.
                                If RecordInSync = True Then
                                    UpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    ' Not in sync, ModifiedDateTime gets the current time,
                                    ' flagging a local change to send. LastSyncDateTime keeps the
                                    ' item's own value, so an item's earlier sync time survives
                                    ' the edit.
                                    UpdateSQL.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    UpdateSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{item.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await UpdateSQL.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQL)
                                Return ReplyContext
                            End Try
                        Else
                            InsertSQL.Parameters.Clear()
                            Try
                                InsertSQL.Parameters.AddWithValue("@TeacherActivityType", item.TeacherActivityType.ToString)

                                InsertSQL.Parameters.AddWithValue("@TeacherActivityTypeDsc", item.TeacherActivityTypeDsc)

                                InsertSQL.Parameters.AddWithValue("@TeacherActivityCategory", item.TeacherActivityCategory)

                                InsertSQL.Parameters.AddWithValue("@Archive", item.Archive)

                                If RecordInSync = True Then
                                    InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", $"{item.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await InsertSQL.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSQL)
                                ' Returning before the commit rolls back the rows written earlier in this batch.
                                Return ReplyContext
                            End Try
                        End If
                    Next

                Catch ex As Exception
                    ' Catches failures outside the per-command handlers. The connection string is
                    ' attached instead of a command dump.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = $"Connection String : {ld.Connection.ConnectionString}"
                    Return ReplyContext

                End Try
                ' Reached only when every item in the list was written. An empty list commits an
                ' empty transaction.
                t.Commit()
            End Using
        End Using
        Return ReplyContext
    End Function


    ''' <summary>
    ''' Removes one row by key. In sync it is deleted outright; otherwise it is only flagged
    ''' RecordDeleted = 1 so the deletion can still be synced.
    ''' </summary>
    Public Async Function DeleteTeacherActivityTypeToSyncAsync(RecordInSync As Boolean, TeacherActivityType As Guid) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext()
        Dim toCRUDTableName = "tblTeacherActivityType"
        If UseMasterDatabase Then toCRUDTableName &= "Master"
        Using ld As New DatabaseConnection()
            Using t = ld.Connection.BeginTransaction(True)
                ' An in-sync record needs no further sync, so the row can be removed outright.
                If RecordInSync Then
                    Using DeleteSQL As New SqliteCommand($"Delete from " & toCRUDTableName &
                            " where [TeacherActivityType] = @TeacherActivityType", ld.Connection, t)
                        DeleteSQL.CommandType = Data.CommandType.Text
                        Try
                            With DeleteSQL
                                .Parameters.AddWithValue("@TeacherActivityType", TeacherActivityType.ToString)
                                Await .ExecuteNonQueryAsync
                            End With
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            ' No Return here. Control still reaches the commit, and the reply
                            ' carries Success False.
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSQL)

                        End Try
                    End Using
                Else
                    ' The soft-deleted row stays in the table. Lookups exclude it through their
                    ' RecordDeleted = 0 filter.
                    Using DeleteSQL As New SqliteCommand($"Update " & toCRUDTableName &
                            " Set RecordDeleted = 1 where [TeacherActivityType] = @TeacherActivityType", ld.Connection, t)
                        DeleteSQL.CommandType = Data.CommandType.Text
                        Try
                            With DeleteSQL
                                .Parameters.AddWithValue("@TeacherActivityType", TeacherActivityType.ToString)
                                Await .ExecuteNonQueryAsync
                            End With
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSQL)

                        End Try
                    End Using
                End If

                t.Commit()
            End Using
        End Using
        Return ReplyContext
    End Function


    ''' <summary>
    ''' Hard deletes or soft-deletes every listed key with one IN statement inside a single
    ''' transaction. RecordInSync chooses between the two as in the single-row delete.
    ''' </summary>
    Public Async Function DeleteTeacherActivityTypeListToSyncAsync(RecordInSync As Boolean, syncTeacherActivityTypeGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext()
        Dim toCRUDTableName = "tblTeacherActivityType"
        If UseMasterDatabase Then toCRUDTableName &= "Master"
        Dim guids = ""

        ' Builds a quoted, comma-separated list. For two keys A and B this gives 'A','B', and a
        ' single key gives just 'A'.
        For Each t In syncTeacherActivityTypeGuids
            If guids <> "" Then
                guids &= ","
            End If
            guids &= "'" & t.ToString & "'"
        Next

        Using ld As New DatabaseConnection()
            Using t = ld.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using DeleteSQL As New SqliteCommand($"Delete from " & toCRUDTableName &
                            " where [TeacherActivityType] In (" & guids & ")", ld.Connection, t)
                        DeleteSQL.CommandType = Data.CommandType.Text
                        Try
                            With DeleteSQL
                                ' The statement has no parameters: the key values are already part
                                ' of the SQL text.
                                Await .ExecuteNonQueryAsync
                            End With
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSQL)

                        End Try
                    End Using
                Else
                    Using DeleteSQL As New SqliteCommand($"Update " & toCRUDTableName &
                            " Set RecordDeleted = 1 where [TeacherActivityType] In (" & guids & ")", ld.Connection, t)
                        DeleteSQL.CommandType = Data.CommandType.Text
                        Try
                            With DeleteSQL
                                Await .ExecuteNonQueryAsync
                            End With
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSQL)

                        End Try
                    End Using
                End If

                t.Commit()
            End Using
        End Using
        Return ReplyContext
    End Function


#End Region


    ''' <summary>
    ''' Reads the non-deleted rows of the local table, optionally filtered by a raw SQL predicate,
    ''' and sorts them. Any failure comes back as an error reply, with the command text attached,
    ''' instead of a list.
    ''' </summary>
    Public Async Function TeacherActivityTypeLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTeacherActivityTypeModel))
        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKTeacherActivityTypeModel)
        Dim lm As New List(Of LKTeacherActivityTypeModel)

        Dim localTableName = "tblTeacherActivityType"
        If UseMasterDatabase Then localTableName &= "Master"

        Dim order = ""
        Dim SQL = ""
        ' The base class's sort order is appended as is, so it has to include its own "order by",
        ' as the default below does.
        order = GetLookupListSortOrder()
        If order = "" Then order = "order by " & localTableName & ".TeacherActivityTypeDsc"
        SQL = LookupSQL()
        If Predicate = "" Then
            ' For the plain table with no predicate and the default order, this gives: Select *
            ' from tblTeacherActivityType where tblTeacherActivityType.RecordDeleted = 0 order by
            ' tblTeacherActivityType.TeacherActivityTypeDsc.
            SQL &= " where " & localTableName & ".RecordDeleted = 0 " & order
        Else
            ' The predicate is inserted verbatim inside parentheses. An OR within it therefore
            ' cannot bypass the RecordDeleted filter.
            SQL &= " where (" & Predicate & ") and " & localTableName & ".RecordDeleted = 0 " & order

        End If

        Using ld As New DatabaseConnection
            Using lc As New SqliteCommand(SQL, ld.Connection)

                Try
                    lc.CommandType = Data.CommandType.Text
                    Using sdr = Await lc.ExecuteReaderAsync
                        While sdr.Read()
                            lm.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' An empty result still succeeds and returns an empty list.
                    ReplyContext.ModelList = lm
                    Return ReplyContext
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lc)
                    Return ReplyContext
                End Try
            End Using


        End Using


    End Function
    ''' <summary>
    ''' Fetches one lookup row by key by reusing the list lookup with a key predicate.
    ''' </summary>
    Public Async Function TeacherActivityTypeLookupItemAsync(TeacherActivityType As Guid) As Task(Of ServerLKModelReplyContext(Of LKTeacherActivityTypeModel))
        Dim ReplyContext As New ServerLKModelReplyContext(Of LKTeacherActivityTypeModel)

        ' Qualifies the column with the same table name that the lookup query uses.
        Dim localTableName = If(UseMasterDatabase, "tblTeacherActivityTypeMaster", "tblTeacherActivityType")

        Dim ReplyList = Await TeacherActivityTypeLookupAsync($"{localTableName}.TeacherActivityType = '{TeacherActivityType}'")
        If ReplyList.Success Then
            ' Model is Nothing when the key is missing or its row is soft-deleted.
            ReplyContext.Model = ReplyList.ModelList.FirstOrDefault()
        Else
            ReplyContext.SetError(ReplyList.ErrorContext, "")
        End If
        Return ReplyContext
    End Function


    ''' <summary>
    ''' Asks the remote service for a page of full models. Offset and Take select the page, and Take
    ''' defaults to 10000.
    ''' </summary>
    Public Async Function GetTeacherActivityTypeModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TeacherActivityTypeModel))
        ' With the defaults this becomes IncludeArchive=False&Offset=0&Take=10000, because the
        ' Boolean is formatted as False or True.
        Dim parameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of TeacherActivityTypeModel)("TeacherActivityType/GetTeacherActivityTypeModelList", parameters).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Retrieves one full model from the remote service, with the key passed as a query parameter.
    ''' </summary>
    Public Async Function GetTeacherActivityTypeModelAsync(TeacherActivityType As Guid) As Task(Of ServerModelReplyContext(Of TeacherActivityTypeModel))
        Dim parameters = $"TeacherActivityType={TeacherActivityType}"
        Return Await GetModelAsync(Of TeacherActivityTypeModel)("TeacherActivityType", parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends one model to the remote service.
    ''' </summary>
    Public Async Function UpdateTeacherActivityTypeModelAsync(TeacherActivityTypeModel As TeacherActivityTypeModel) As Task(Of ServerReplyContext)
        Dim ReplyContext = Await UpdateModelAsync("TeacherActivityType", TeacherActivityTypeModel).ConfigureAwait(False)
        ' Changes are accepted only on success, so a failed model keeps its change state and can
        ' be sent again.
        If ReplyContext.Success Then TeacherActivityTypeModel.AcceptAllChanges()
        Return ReplyContext
    End Function
    ''' <summary>
    ''' Sends only the added, modified or deleted models to the remote service in one call.
    ''' </summary>
    Public Async Function UpdateTeacherActivityTypeModelListAsync(TeacherActivityTypeModels As List(Of TeacherActivityTypeModel)) As Task(Of ServerReplyContext)
        If TeacherActivityTypeModels.Count > 0 Then
            ' Unchanged models are filtered out. If none changed, the call still goes out with an
            ' empty list.
            Dim UpdateList = TeacherActivityTypeModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim updateReply = Await UpdateModelListAsync("TeacherActivityType", UpdateList).ConfigureAwait(False)
            If updateReply.Success Then
                For Each m In UpdateList
                    ' Change tracking is reset only for the models that were actually sent, and
                    ' only after the service reported success.
                    m.AcceptAllChanges()
                Next
            End If
            Return updateReply
        End If
        ' An empty input list makes no remote call and returns a fresh reply.
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Gets a page of records from the remote service for a sync pass. The base helper takes the
    ''' last sync time, paging, customer, owner and split mode.
    ''' </summary>
    Public Async Function GetTeacherActivityTypeToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TeacherActivityTypeModel))
        Return Await GetToSyncAsync(Of TeacherActivityTypeModel)("TeacherActivityType", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Wraps the single model in a one-item list so it goes through the same upsert and transaction
    ''' as a batch.
    ''' </summary>
    Public Async Function UpdateTeacherActivityTypeToSyncAsync(RecordInSync As Boolean, TeacherActivityTypeModel As TeacherActivityTypeModel) As Task(Of ServerReplyContext)
        Return Await UpdateTeacherActivityTypeListToSyncAsync(RecordInSync, New List(Of TeacherActivityTypeModel) From {TeacherActivityTypeModel})


    End Function
End Class
