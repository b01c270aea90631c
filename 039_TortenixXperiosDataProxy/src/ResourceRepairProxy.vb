' Keeps resource repair records in a local SQLite table and also reaches the same records through
' a remote API by way of the base proxy's generic helpers. Every local method builds its table
' name from UseMasterDatabase by adding "Master" to "tblResourceRepair", so the flag set in a
' constructor decides which table each call touches. ValidateLocalTable creates or rebuilds that
' table and should run before the reads and writes. Writes go through the update and delete
' methods, each in its own transaction, and reads go through ResourceRepairLookupAsync, which the
' item and by-ID lookups narrow with a SQL predicate. Failures caught in the try blocks come back
' as reply contexts with Success False and an ErrorContext.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data
Imports Microsoft.Data.Sqlite
Imports System.Text.Json

Public Class ResourceRepairProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey as the base constructor sets
    ''' them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload without a key,
    ''' so leaving that argument out gives different behaviour depending on which overload is
    ''' called.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub


    ''' <summary>
    ''' Sets no APIKey, so any key comes from the base constructor or a later assignment.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "Local Database"
    ''' <summary>
    ''' ReplyObject is True when the table already exists at the expected version and is left alone.
    ''' It is False when the table was created or rebuilt. For example, a stored version of 0 with
    ''' the table present drops the table and runs the create commands, giving False, while a stored
    ''' version of 1 with the table present does nothing and returns True. A failed step returns
    ''' Success False with that step's error.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim bOK As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim SQLTableName As String = "tblResourceRepair"
        If Me.UseMasterDatabase Then
            SQLTableName = SQLTableName + "Master"
        End If
        Using DatabaseConnection As New DatabaseConnection

            ' Expected schema version for this table. A stored version that differs from this
            ' triggers the drop-and-create branch below.
            Dim DatabaseTableVersionNumber As Integer = 1

            Dim VersionNoResults = LocalDatabase.GetLocalObjectVersionNo(SQLTableName, DatabaseConnection.Connection)
            If VersionNoResults.Success = False Then
                ' Turns the failed version lookup into a Boolean reply whose ReplyObject is False,
                ' keeping its error.
                bOK = VersionNoResults.AsServerObjectReplyContext(False)
                Return bOK
            End If

            Dim TableExistsResults = LocalDatabase.TableExists(SQLTableName, DatabaseConnection.Connection)
            If TableExistsResults.Success = False Then
                ' The existence check's reply is returned as is, carrying its own failure details.
                Return TableExistsResults
            End If

            Dim TableExists As Boolean = TableExistsResults.ReplyObject


            ' Rebuilds when the stored version differs or the table is missing. A missing table is
            ' only created, and an outdated one is dropped first.
            If (VersionNoResults.ReplyObject <> DatabaseTableVersionNumber) OrElse (TableExists = False) Then
                If TableExists = True Then
                    ' Dropping discards every local row of this table before the create commands
                    ' run.
                    Dim DropTableResult = LocalDatabase.ExecuteLocalSQL("Drop table " & SQLTableName & "", DatabaseConnection.Connection)
                    If DropTableResult.Success = False Then
                        bOK.Success = False
                        bOK.ErrorContext = DropTableResult.ErrorContext
                        Return bOK
                    End If
                End If

                ' The create script may be several statements. They run in list order, and the
                ' first one that fails ends the method with its error.
                Dim SQLCommand As List(Of String) = ResourceRepairModel.GetCreateSQLite(Me.UseMasterDatabase)

                For Each Command As String In SQLCommand
                    Dim CreateTableResult = LocalDatabase.ExecuteLocalSQL(Command, DatabaseConnection.Connection)
                    If CreateTableResult.Success = False Then
                        bOK.Success = False
                        bOK.ErrorContext = CreateTableResult.ErrorContext
                        Return bOK
                    End If
                Next
                ' Signals to the caller that the table was freshly created rather than already
                ' current.
                bOK.ReplyObject = False


            End If
        End Using
        Return bOK
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. IDs are parsed from text because the write
    ''' methods store Guids with ToString. RepairerID and ReturnedFromRepair go through
    ''' ReadSQLiteNullable because those columns can hold nulls, while the other columns are
    ''' converted directly.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKResourceRepairModel
        Dim LKResourceRepairModel As New LKResourceRepairModel
        LKResourceRepairModel.ResourceRepairID = System.Guid.Parse(CStr((sdr("ResourceRepairID"))))
        LKResourceRepairModel.ResourceID = System.Guid.Parse(CStr((sdr("ResourceID"))))
        LKResourceRepairModel.RepairerID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("RepairerID"), "Guid")
        LKResourceRepairModel.SentToRepair = CDate(sdr("SentToRepair"))
        LKResourceRepairModel.ReturnedFromRepair = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ReturnedFromRepair"), "DateTime")
        LKResourceRepairModel.CostOfRepair = CDec(sdr("CostOfRepair"))
        LKResourceRepairModel.Notes = CStr((sdr("Notes")))

        Return LKResourceRepairModel
    End Function
    ''' <summary>
    ''' Returns only the bare select. ResourceRepairLookupAsync appends the where clause and the
    ''' sort order.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim SQLTableName As String = "tblResourceRepair"
        If Me.UseMasterDatabase Then
            SQLTableName = SQLTableName + "Master"
        End If
        Return "Select * from " & SQLTableName
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so it follows the same upsert and transaction path
    ''' as the list method.
    ''' </summary>
    Public Async Function UpdateResourceRepairToSyncAsync(RecordInSync As Boolean, ResourceRepairModel As ResourceRepairModel) As Task(Of ServerReplyContext)
        Return Await UpdateResourceRepairListToSyncAsync(RecordInSync, New List(Of ResourceRepairModel) From {ResourceRepairModel})
    End Function


    ''' <summary>
    ''' Upserts each model inside one transaction. It looks the ID up, then runs the update when a
    ''' row is found and the insert otherwise. When RecordInSync is True, ModifiedDateTime is
    ''' cleared and LastSyncDateTime becomes now, marking the row as matching the server. When it is
    ''' False, ModifiedDateTime becomes now and LastSyncDateTime keeps the model's value, marking
    ''' the row as changed locally. The three commands are built once and reused for every model.
    ''' </summary>
    Public Async Function UpdateResourceRepairListToSyncAsync(RecordInSync As Boolean, ResourceRepairModels As List(Of ResourceRepairModel)) As Task(Of ServerReplyContext)
        Dim ctx As New ServerReplyContext
        Dim SQLTableName As String = "tblResourceRepair"
        If Me.UseMasterDatabase Then
            SQLTableName = SQLTableName + "Master"
        End If
        Using LocalDatabase As New DatabaseConnection
            ' Passing True asks Microsoft.Data.Sqlite for a deferred transaction, so locks are
            ' taken at first access rather than at begin. The check, update and insert commands
            ' below are all bound to it.
            Using SqlTransaction As SqliteTransaction = LocalDatabase.Connection.BeginTransaction(True)
                Dim SqlCommandInitialCheck As New SqliteCommand("Select [ResourceRepairID] from " & SQLTableName & " where ResourceRepairID = @ResourceRepairID", LocalDatabase.Connection, SqlTransaction)
                SqlCommandInitialCheck.CommandType = CommandType.Text

                ' The update writes every data column, including the ID onto itself. It leaves
                ' RecordDeleted as it is, so a row already flagged as deleted stays flagged after
                ' the update.
                Dim SQLCmdUpdate As New SqliteCommand("Update " & SQLTableName & " Set [ResourceRepairID] = @ResourceRepairID,[ResourceID] = @ResourceID,[RepairerID] = @RepairerID,[SentToRepair] = @SentToRepair,[ReturnedFromRepair] = @ReturnedFromRepair,[CostOfRepair] = @CostOfRepair,[Notes] = @Notes,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ResourceRepairID]= @ResourceRepairID", LocalDatabase.Connection, SqlTransaction)
                SQLCmdUpdate.CommandType = CommandType.Text

                ' New rows always start with RecordDeleted 0, so they show up in the lookups.
                Dim SQLCmdInsert As New SqliteCommand("Insert into " & SQLTableName & "([ResourceRepairID],[ResourceID],[RepairerID],[SentToRepair],[ReturnedFromRepair],[CostOfRepair],[Notes],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ResourceRepairID,@ResourceID,@RepairerID,@SentToRepair,@ReturnedFromRepair,@CostOfRepair,@Notes,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.Connection, SqlTransaction)
                SQLCmdInsert.CommandType = CommandType.Text
                Try
                    For Each model In ResourceRepairModels
                        Dim ResourceRepairMod As ResourceRepairModel = model
                        Dim RecordExists As Boolean = False

                        ' Parameters are cleared on each pass because the command object is
                        ' reused. Without this, AddWithValue would stack duplicate
                        ' @ResourceRepairID parameters.
                        SqlCommandInitialCheck.Parameters.Clear()
                        SqlCommandInitialCheck.Parameters.AddWithValue("@ResourceRepairID", ResourceRepairMod.ResourceRepairID.ToString)

                        Try
                            Using ExistingSQLRecord As SqliteDataReader = Await SqlCommandInitialCheck.ExecuteReaderAsync
                                ' Any row returned for the ID marks the record as existing. The
                                ' loop drains the reader before the update or insert reuses the
                                ' connection.
                                While ExistingSQLRecord.Read
                                    RecordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            ctx.Success = False
                            ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCommandInitialCheck)
                            ' Returning here skips the commit, so rows written earlier in this
                            ' call are not kept.
                            Return ctx
                        End Try


                        If RecordExists = True Then
                            SQLCmdUpdate.Parameters.Clear()
                            Try
                                SQLCmdUpdate.Parameters.AddWithValue("@ResourceRepairID", ResourceRepairMod.ResourceRepairID.ToString)
                                SQLCmdUpdate.Parameters.AddWithValue("@ResourceID", ResourceRepairMod.ResourceID.ToString)
                                SQLCmdUpdate.Parameters.AddWithValue("@RepairerID", CoreFunctions.SetSQLiteNullable(ResourceRepairMod.RepairerID, "Guid"))
                                ' SentToRepair is converted to local time and stored as text with
                                ' milliseconds, for example "14:05:09.123" as the time part. The
                                ' insert below uses the same format, so both paths store
                                ' comparable strings.
                                SQLCmdUpdate.Parameters.AddWithValue("@SentToRepair", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ResourceRepairMod.SentToRepair.ToLocalTime))
                                SQLCmdUpdate.Parameters.AddWithValue("@ReturnedFromRepair", CoreFunctions.SetSQLiteNullable(ResourceRepairMod.ReturnedFromRepair, "DateTime"))
                                SQLCmdUpdate.Parameters.AddWithValue("@CostOfRepair", ResourceRepairMod.CostOfRepair)
                                SQLCmdUpdate.Parameters.AddWithValue("@Notes", ResourceRepairMod.Notes)

                                ' This branch decides whether the row reads as already synced or
                                ' as waiting to be sent.
                                If RecordInSync = True Then
                                    SQLCmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SQLCmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", System.DateTime.Now))
                                Else
                                    SQLCmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", System.DateTime.Now))
                                    ' Keeps the model's own last sync time, so a local edit does
                                    ' not move the sync marker forward.
                                    SQLCmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ResourceRepairMod.LastSyncDateTime))
                                End If
                                Await SQLCmdUpdate.ExecuteNonQueryAsync

                            Catch ex As Exception
                                ctx.Success = False
                                ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCmdUpdate)
                                Return ctx
                            End Try
                        Else
                            Try
                                SQLCmdInsert.Parameters.Clear()
                                SQLCmdInsert.Parameters.AddWithValue("@ResourceRepairID", ResourceRepairMod.ResourceRepairID.ToString)
                                SQLCmdInsert.Parameters.AddWithValue("@ResourceID", ResourceRepairMod.ResourceID.ToString)
                                SQLCmdInsert.Parameters.AddWithValue("@RepairerID", CoreFunctions.SetSQLiteNullable(ResourceRepairMod.RepairerID, "Guid"))
                                SQLCmdInsert.Parameters.AddWithValue("@SentToRepair", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ResourceRepairMod.SentToRepair.ToLocalTime))
                                SQLCmdInsert.Parameters.AddWithValue("@ReturnedFromRepair", CoreFunctions.SetSQLiteNullable(ResourceRepairMod.ReturnedFromRepair, "DateTime"))
                                SQLCmdInsert.Parameters.AddWithValue("@CostOfRepair", ResourceRepairMod.CostOfRepair)
                                SQLCmdInsert.Parameters.AddWithValue("@Notes", ResourceRepairMod.Notes)

                                If RecordInSync = True Then
                                    SQLCmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SQLCmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", System.DateTime.Now))
                                Else
                                    SQLCmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", System.DateTime.Now))
                                    SQLCmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ResourceRepairMod.LastSyncDateTime))
                                End If
                                Await SQLCmdInsert.ExecuteNonQueryAsync

                            Catch ex As Exception
                                ctx.Success = False
                                ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCmdInsert)
                                ' Returning here skips the commit below, so records written
                                ' before the failing insert are rolled back, and ctx carries the
                                ' error.
                                Return ctx
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches anything thrown outside the per-command handlers. It records the
                    ' connection string instead of a command, since no single command is at fault.
                    ctx.Success = False
                    ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ctx.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.Connection.ConnectionString
                    Return ctx
                End Try
                ' Reached only when every model was written. An empty list commits an empty
                ' transaction and returns a default context.
                SqlTransaction.Commit()
            End Using
        End Using
        Return ctx
    End Function

    ''' <summary>
    ''' When RecordInSync is True, the row is physically deleted. When it is False, the row is only
    ''' flagged with RecordDeleted = 1, which hides it from the lookups while keeping it in the
    ''' table. A failure is recorded in ctx, and the commit below still runs in both branches.
    ''' </summary>
    Public Async Function DeleteResourceRepairToSyncAsync(RecordInSync As Boolean, ResourceRepairID As Guid) As Task(Of ServerReplyContext)
        Dim ctx As New ServerReplyContext
        Dim SQLTableName As String = "tblResourceRepair"
        If Me.UseMasterDatabase Then
            SQLTableName = SQLTableName + "Master"
        End If
        Using LocalDatabase As New DatabaseConnection
            Using SqlTransaction As SqliteTransaction = LocalDatabase.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using SQLCmdDelete As New SqliteCommand("Delete from " & SQLTableName & " where [ResourceRepairID] = @ResourceRepairID", LocalDatabase.Connection, SqlTransaction)
                        SQLCmdDelete.CommandType = CommandType.Text
                        Try
                            SQLCmdDelete.Parameters.AddWithValue("@ResourceRepairID", ResourceRepairID.ToString)
                            Await SQLCmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ctx.Success = False
                            ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCmdDelete)
                        End Try
                    End Using
                Else
                    Using SQLCmdUpdate As New SqliteCommand("Update " & SQLTableName & " Set RecordDeleted = 1 where [ResourceRepairID] = @ResourceRepairID", LocalDatabase.Connection, SqlTransaction)
                        SQLCmdUpdate.CommandType = CommandType.Text
                        Try
                            SQLCmdUpdate.Parameters.AddWithValue("@ResourceRepairID", ResourceRepairID.ToString)
                            Await SQLCmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ctx.Success = False
                            ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCmdUpdate)
                        End Try
                    End Using
                End If

                ' Commits whatever the chosen statement did. With a single statement there is no
                ' partial write to keep or discard.
                SqlTransaction.Commit()
            End Using
        End Using
        Return ctx
    End Function

    ''' <summary>
    ''' Does the same hard or soft delete as the single-ID method, but for many IDs in one
    ''' statement. The IDs are joined into an IN list rather than bound as parameters.
    ''' </summary>
    Public Async Function DeleteResourceRepairListToSyncAsync(RecordInSync As Boolean, syncResourceRepairIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim ctx As New ServerReplyContext
        Dim SQLTableName As String = "tblResourceRepair"
        If Me.UseMasterDatabase Then
            SQLTableName = SQLTableName + "Master"
        End If

        ' Builds a comma-separated list of quoted Guids. For two IDs a and b this gives 'a','b'.
        ' The comma goes before every ID except the first.
        Dim IDString As String = ""
        For Each id As Guid In syncResourceRepairIDGuids
            If IDString <> "" Then IDString = IDString + ","

            IDString = IDString + "'" & id.ToString & "'"
        Next

        Using LocalDatabase As New DatabaseConnection
            Using SqlTransaction As SqliteTransaction = LocalDatabase.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    ' Removes every listed row in one statement, so either the whole statement
                    ' succeeds or it raises one exception.
                    Using SQLCmdDelete As New SqliteCommand("Delete from " & SQLTableName & " where [ResourceRepairID] In (" & IDString & ")", LocalDatabase.Connection, SqlTransaction)
                        SQLCmdDelete.CommandType = CommandType.Text
                        Try
                            Await SQLCmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ctx.Success = False
                            ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCmdDelete)
                        End Try
                    End Using
                Else
                    ' Flags all listed rows as deleted in one statement, leaving them in the
                    ' table.
                    Using SQLCmdUpdate As New SqliteCommand("Update " & SQLTableName & " Set RecordDeleted = 1 where [ResourceRepairID] In (" & IDString & ")", LocalDatabase.Connection, SqlTransaction)
                        SQLCmdUpdate.CommandType = CommandType.Text
                        Try
                            Await SQLCmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ctx.Success = False
                            ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCmdUpdate)
                        End Try
                    End Using
                End If

                SqlTransaction.Commit()
            End Using
        End Using
        Return ctx
    End Function

    ''' <summary>
    ''' Predicate is raw SQL text. It is wrapped in parentheses and ANDed with RecordDeleted = 0, so
    ''' soft-deleted rows never appear. For example, Predicate "x" with no custom sort gives "Select
    ''' * from tblResourceRepair where (x) and tblResourceRepair.RecordDeleted = 0 order by
    ''' tblResourceRepair.ResourceID". Column names in the predicate should be qualified with the
    ''' current table name, as the callers below do.
    ''' </summary>
    Public Async Function ResourceRepairLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKResourceRepairModel))
        Dim ctx As New ServerLKModelListReplyContext(Of LKResourceRepairModel)
        Dim resultList As New List(Of LKResourceRepairModel)
        Dim SQLTableName As String = "tblResourceRepair"
        If Me.UseMasterDatabase Then
            SQLTableName = SQLTableName + "Master"
        End If

        Dim SQLCommand As String = ""
        ' A sort order from the base proxy takes priority. When it is empty, results are ordered
        ' by ResourceID.
        Dim SortOrder As String = Me.GetLookupListSortOrder

        If SortOrder = "" Then
            SortOrder = "order by " & SQLTableName & ".ResourceID"
        End If
        SQLCommand = LookupSQL()

        If Predicate = "" Then
            SQLCommand = SQLCommand & " where " & SQLTableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' The parentheses keep an OR inside the predicate from escaping the RecordDeleted
            ' filter.
            SQLCommand = SQLCommand & " where (" & Predicate & ") and " & SQLTableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using DatabaseConnection As New DatabaseConnection
            Using sqlCmd As New SqliteCommand(SQLCommand, DatabaseConnection.Connection)
                Try
                    sqlCmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync
                        While sdr.Read
                            resultList.Add(ReadLookup(sdr))
                        End While
                        ' ModelList is set only after every row has been read. A failure while
                        ' reading any row falls to the catch instead.
                        ctx.ModelList = resultList
                        Return ctx
                    End Using
                Catch ex As Exception
                    ctx.Success = False
                    ctx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ctx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                    Return ctx
                End Try
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Looks a single record up through the list lookup using an ID predicate. Model is Nothing
    ''' when no row that is not soft-deleted matches, and Success is still True in that case.
    ''' </summary>
    Public Async Function ResourceRepairLookupItemAsync(ResourceRepairID As System.Guid) As Task(Of ServerLKModelReplyContext(Of LKResourceRepairModel))

        Dim ctx As New ServerLKModelReplyContext(Of LKResourceRepairModel)
        Dim SQLTableName As String = If(Me.UseMasterDatabase, "tblResourceRepairMaster", "tblResourceRepair")
        Dim CtxList As ServerLKModelListReplyContext(Of LKResourceRepairModel) = Await ResourceRepairLookupAsync(String.Format(SQLTableName & ".ResourceRepairID = '{0}'", ResourceRepairID))
        If CtxList.Success Then
            ctx.Model = CtxList.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error into the single-item reply.
            ctx.SetError(CtxList.ErrorContext, "")
        End If
        Return ctx

    End Function

    ''' <summary>
    ''' Returns every non-deleted local repair whose RepairerID matches, in the lookup's sort order.
    ''' </summary>
    Public Async Function ResourceRepairLookupByRepairerIDAsync(RepairerID As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceRepairModel))
        Dim SQLTableName As String = If(Me.UseMasterDatabase, "tblResourceRepairMaster", "tblResourceRepair")
        Return Await ResourceRepairLookupAsync(String.Format("{0}.RepairerID = '{1}'", SQLTableName, RepairerID))
    End Function

    ''' <summary>
    ''' Returns every non-deleted local repair for one resource, in the lookup's sort order.
    ''' </summary>
    Public Async Function ResourceRepairLookupByResourceIDAsync(ResourceID As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceRepairModel))
        Dim SQLTableName As String = If(Me.UseMasterDatabase, "tblResourceRepairMaster", "tblResourceRepair")
        Return Await ResourceRepairLookupAsync(String.Format("{0}.ResourceID = '{1}'", SQLTableName, ResourceID))
    End Function

#End Region

#Region "API"

    ''' <summary>
    ''' Builds the query string from the paging arguments. The defaults give
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000", since the Boolean interpolates as False
    ''' or True.
    ''' </summary>
    Public Async Function GetResourceRepairModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ResourceRepairModel))
        Dim QSCommand As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of ResourceRepairModel)("ResourceRepair/GetResourceRepairModelList", QSCommand).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one record from the "ResourceRepair" endpoint, passing the ID as the query string.
    ''' </summary>
    Public Async Function GetResourceRepairModelAsync(ResourceRepairID As System.Guid) As Task(Of ServerModelReplyContext(Of ResourceRepairModel))
        Dim QSCommand As String = $"ResourceRepairID={ResourceRepairID}"
        Return Await Me.GetModelAsync(Of ResourceRepairModel)("ResourceRepair", QSCommand).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Server-side list filtered by repairer. The local by-repairer lookup reads the SQLite table
    ''' instead.
    ''' </summary>
    Public Async Function GetResourceRepairModelListByRepairerIDAsync(RepairerID As System.Guid) As Task(Of ServerModelListReplyContext(Of ResourceRepairModel))
        Dim QSCommand As String = $"RepairerID={RepairerID}"
        Return Await Me.GetModelListAsync(Of ResourceRepairModel)("ResourceRepair/GetResourceRepairModelListByRepairerID", QSCommand).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Server-side list filtered by resource.
    ''' </summary>
    Public Async Function GetResourceRepairModelListByResourceIDAsync(ResourceID As System.Guid) As Task(Of ServerModelListReplyContext(Of ResourceRepairModel))
        Dim QSCommand As String = $"ResourceID={ResourceID}"
        Return Await Me.GetModelListAsync(Of ResourceRepairModel)("ResourceRepair/GetResourceRepairModelListByResourceID", QSCommand).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Sends one model to the API. AcceptAllChanges runs only on success, so a failed send leaves
    ''' the model marked as changed for a later retry.
    ''' </summary>
    Public Async Function UpdateResourceRepairModelAsync(ResourceRepairModel As ResourceRepairModel) As Task(Of ServerReplyContext)
        Dim Ctx = Await Me.UpdateModelAsync(Of ResourceRepairModel)("ResourceRepair", ResourceRepairModel).ConfigureAwait(False)
        If Ctx.Success Then ResourceRepairModel.AcceptAllChanges()
        Return Ctx
    End Function

    ''' <summary>
    ''' Sends only models that are added, modified or deleted. On success each of the sent models
    ''' has its changes accepted, and unchanged models in the input are never touched.
    ''' </summary>
    Public Async Function UpdateResourceRepairModelListAsync(ResourceRepairModels As List(Of ResourceRepairModel)) As Task(Of ServerReplyContext)
        If ResourceRepairModels.Count > 0 Then
            ' Uses Or rather than OrElse, so both checks run for every model. If no model has
            ' changes, an empty list is still sent.
            Dim UpdateResourceRepairModels As List(Of ResourceRepairModel) = ResourceRepairModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim ctx = Await Me.UpdateModelListAsync(Of ResourceRepairModel)("ResourceRepair", UpdateResourceRepairModels).ConfigureAwait(False)
            If ctx.Success Then
                For Each model In UpdateResourceRepairModels
                    model.AcceptAllChanges()
                Next
            End If
            Return ctx
        End If

        ' An empty input list makes no API call and returns a default context.
        Return New ServerReplyContext

    End Function
#Region ".. Sync ..."

    ''' <summary>
    ''' Pulls server records changed since LastSyncDateTime, one page at a time via Offset and Take.
    ''' The customer, owner and split mode are passed on to the base helper unchanged.
    ''' </summary>
    Public Async Function GetResourceRepairToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ResourceRepairModel))
        Return Await Me.GetToSyncAsync(Of ResourceRepairModel)("ResourceRepair", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
#End Region

#End Region

End Class
