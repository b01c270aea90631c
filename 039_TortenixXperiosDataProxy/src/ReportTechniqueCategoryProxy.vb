' Keeps a local SQLite table of report technique categories in step with a remote service, and
' passes model reads, writes and sync fetches to that service through the inherited base proxy
' helpers. Each local method picks its table per call: "tblReportTechniqueCategory", or the same
' name with "Master" appended when UseMasterDatabase is set, so the same code serves two tables.
' The local upsert, delete and lookup methods assume the table exists with the expected layout,
' which ValidateLocalTable creates or rebuilds. Local writes run in one transaction per call.
' Failures are reported through the reply's Success and ErrorContext rather than thrown to the
' caller.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ReportTechniqueCategoryProxy
    Inherits TortenixBaseProxy



    Public Sub New()
    End Sub

    ''' <summary>
    ''' Sets the service flag, the database choice and the API key. Note that
    ''' UseUnauthorisedAPIService defaults to True here but to False in the constructor below.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Leaves APIKey unset, so the base proxy runs with whatever APIKey value it already holds.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' ReplyObject comes back True when the table already matches, and False when this call dropped
    ''' and recreated it. For example, a stored version of 1 with the table present leaves it
    ''' untouched and returns True. Any other version, or a missing table, leads to a rebuild and
    ''' returns False. On an error, Success is False and ErrorContext explains why.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }
        Dim TableName As String
        TableName = "tblReportTechniqueCategory"
        If Me.UseMasterDatabase Then TableName = TableName & "Master"
        Using db As New DatabaseConnection
            ' The schema version this code expects. The stored version must equal it for the table
            ' to be kept as is.
            Dim ModelVersionNo As Integer = 1
            Dim VersionReply = LocalDatabase.GetLocalObjectVersionNo(TableName, db.Connection)
            If Not VersionReply.Success Then
                ' A failed version read is turned into a Boolean reply carrying False, so the
                ' caller gets the lookup's error in the same reply type.
                reply = VersionReply.AsServerObjectReplyContext(False)
                Return reply
            End If
            Dim TableExistReply = LocalDatabase.TableExists(TableName, db.Connection)
            If Not TableExistReply.Success Then
                Return TableExistReply
            End If
            ' Only the case where both the version matches and the table exists is left alone.
            ' Every other combination falls into the rebuild branch.
            If VersionReply.ReplyObject = ModelVersionNo And TableExistReply.ReplyObject = True Then
            Else
                Dim ExecuteReply As ServerReplyContext
                If TableExistReply.ReplyObject Then
                    ' The old table is dropped before the create statements run, so they do not
                    ' run against a table with an older layout.
                    ExecuteReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName,
                                                                 db.Connection)
                    If Not ExecuteReply.Success Then
                        reply.Success = False
                        reply.ErrorContext = ExecuteReply.ErrorContext
                        Return reply
                    End If
                End If
                ' The master flag is passed through, so the generated statements use the same
                ' table name this proxy reads and writes.
                Dim Create As List(Of String) = ReportTechniqueCategoryModel.GetCreateSQLite(Me.UseMasterDatabase)

                ' Statements run one by one without a transaction. If one fails, the method stops,
                ' and statements that already ran stay applied.
                For Each line In Create
                    ExecuteReply = LocalDatabase.ExecuteLocalSQL(line, db.Connection)
                    If Not ExecuteReply.Success Then
                        reply.Success = False
                        reply.ErrorContext = ExecuteReply.ErrorContext
                        Return reply
                    End If
                Next
                reply.ReplyObject = False

            End If
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. The key column holds the GUID as text,
    ''' because every write here stores Guid.ToString, so it is parsed back with Guid.Parse.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKReportTechniqueCategoryModel
        Dim model As New LKReportTechniqueCategoryModel With {
            .ReportTechniqueCategory = Guid.Parse(sdr.Item("ReportTechniqueCategory")),
            .CategoryDsc = sdr.Item("CategoryDsc"),
            .Archive = sdr.Item("Archive")
        }
        Return model
    End Function

    ''' <summary>
    ''' Returns a bare select with no where or order clause. ReportTechniqueCategoryLookupAsync
    ''' appends those.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim SQL As String
        Dim tblReportTechniqueCategory As String = "tblReportTechniqueCategory"
        If Me.UseMasterDatabase Then tblReportTechniqueCategory &= "Master"
        SQL = "Select * from " & tblReportTechniqueCategory & ""
        Return SQL
    End Function
    ''' <summary>
    ''' Upserts each model into the local table: it looks the key up, then updates or inserts it.
    ''' All rows share one transaction, so a failure on any model returns before the commit and none
    ''' of the list is saved.
    ''' </summary>
    Public Async Function UpdateReportTechniqueCategoryListToSyncAsync(
        ByVal RecordInSync As Boolean,
        ByVal ReportTechniqueCategoryModels As List(Of ReportTechniqueCategoryModel)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim tblReportTechniqueCategory As String = "tblReportTechniqueCategory"
        If Me.UseMasterDatabase Then tblReportTechniqueCategory &= "Master"
        Using db As New DatabaseConnection
            ' True asks Microsoft.Data.Sqlite for a deferred transaction, so the database lock is
            ' taken only when the first statement touches the database.
            Using tran = db.Connection.BeginTransaction(True)

            ' The three commands are built once and reused for every model. Only their parameters
            ' change per row.
            Dim findSqlCMD As New SqliteCommand("Select [ReportTechniqueCategory] from " + tblReportTechniqueCategory + " where ReportTechniqueCategory = @ReportTechniqueCategory", db.Connection, tran)
            findSqlCMD.CommandType = CommandType.Text

            ' The update leaves RecordDeleted untouched, so a row flagged as deleted stays flagged
            ' after it is updated.
            Dim UpdateSqlCommand As New SqliteCommand("Update " + tblReportTechniqueCategory + " Set [ReportTechniqueCategory] = @ReportTechniqueCategory,[CategoryDsc] = @CategoryDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportTechniqueCategory]= @ReportTechniqueCategory", db.Connection, tran)
            UpdateSqlCommand.CommandType = CommandType.Text


            ' New rows always start with RecordDeleted 0, so the lookups show them.
            Dim insertSQLCmd As New SqliteCommand("Insert into " & tblReportTechniqueCategory & "([ReportTechniqueCategory],[CategoryDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) " &
                                                  "values (@ReportTechniqueCategory,@CategoryDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", db.Connection, tran)
            insertSQLCmd.CommandType = CommandType.Text

            Try
                For Each ReportTechniqueCategoryModel In ReportTechniqueCategoryModels
                    Dim existing As Boolean = False

                    ' The parameters are cleared first, because the command is reused and
                    ' AddWithValue would otherwise keep adding duplicates.
                    findSqlCMD.Parameters.Clear()
                    findSqlCMD.Parameters.AddWithValue("@ReportTechniqueCategory", ReportTechniqueCategoryModel.ReportTechniqueCategory.ToString)
                    Try
                        ' The reader is disposed before the update or insert runs on the same
                        ' connection. Any returned row marks the key as existing.
                        Dim sdr = Await findSqlCMD.ExecuteReaderAsync
                        Using sdr
                            Do While sdr.Read
                                existing = True
                            Loop
                        End Using

                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(findSqlCMD)
                        ' Returning here skips the commit. Disposing the uncommitted transaction
                        ' at the end of its Using block rolls back the rows already written for
                        ' this list.
                        Return reply
                    End Try

                    If existing Then
                        UpdateSqlCommand.Parameters.Clear()
                        Try
                            UpdateSqlCommand.Parameters.AddWithValue("@ReportTechniqueCategory", ReportTechniqueCategoryModel.ReportTechniqueCategory.ToString)

                            UpdateSqlCommand.Parameters.AddWithValue("@CategoryDsc", ReportTechniqueCategoryModel.CategoryDsc)

                            UpdateSqlCommand.Parameters.AddWithValue("@Archive", ReportTechniqueCategoryModel.Archive)

                            ' When RecordInSync is True, the row is treated as matching the
                            ' server: ModifiedDateTime is cleared and LastSyncDateTime is stamped
                            ' now. When it is False, the row is marked as locally modified now and
                            ' keeps the model's own LastSyncDateTime. Times are stored as text
                            ' with millisecond precision.
                            If RecordInSync Then
                                UpdateSqlCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                UpdateSqlCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                            Else
                                UpdateSqlCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                UpdateSqlCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ReportTechniqueCategoryModel.LastSyncDateTime))
                            End If
                            Await UpdateSqlCommand.ExecuteNonQueryAsync

                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSqlCommand)
                            Return reply
                        End Try
                    Else
                        Try
                            insertSQLCmd.Parameters.Clear()

                            insertSQLCmd.Parameters.AddWithValue("@ReportTechniqueCategory", ReportTechniqueCategoryModel.ReportTechniqueCategory.ToString)

                            insertSQLCmd.Parameters.AddWithValue("@CategoryDsc", ReportTechniqueCategoryModel.CategoryDsc)

                            insertSQLCmd.Parameters.AddWithValue("@Archive", ReportTechniqueCategoryModel.Archive)

                            ' This follows the same timestamp rule as the update branch, so a row
                            ' ends up in the same sync state whether it was inserted or updated.
                            If RecordInSync Then
                                insertSQLCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                insertSQLCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                            Else
                                insertSQLCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                insertSQLCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ReportTechniqueCategoryModel.LastSyncDateTime))
                            End If
                            Await insertSQLCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertSQLCmd)
                            Return reply
                        End Try
                    End If

                Next
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
                Return reply
            End Try
            ' The commit is reached only after every model has been written without error.
            tran.Commit()
            End Using
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' When RecordInSync is True, the row is removed outright. When it is False, RecordDeleted is
    ''' set to 1, so the lookups stop showing the row while it stays in the table. An error is
    ''' recorded in the reply, and the method then goes on to the commit and return.
    ''' </summary>
    Public Async Function DeleteReportTechniqueCategoryToSyncAsync(ByVal RecordInSync As Boolean,
                                                         ByVal ReportTechniqueCategory As Guid) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim tblReportTechniqueCategory As String = "tblReportTechniqueCategory"
        If Me.UseMasterDatabase Then tblReportTechniqueCategory &= "Master"
        Using db As New DatabaseConnection
            Dim tran = db.Connection.BeginTransaction(True)

            If RecordInSync Then
                Dim deleteSql As New SqliteCommand("Delete from " & tblReportTechniqueCategory & " where [ReportTechniqueCategory] = @ReportTechniqueCategory", db.Connection, tran)
                Using deleteSql
                    deleteSql.CommandType = CommandType.Text
                    Try
                        ' The key is bound as Guid.ToString text to match how the upsert stores
                        ' it.
                        deleteSql.Parameters.AddWithValue("@ReportTechniqueCategory", ReportTechniqueCategory.ToString)
                        Await deleteSql.ExecuteNonQueryAsync
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteSql)
                    End Try
                End Using
            Else
                Dim deleteSql As New SqliteCommand("Update " & tblReportTechniqueCategory & " Set RecordDeleted = 1 where [ReportTechniqueCategory] = @ReportTechniqueCategory", db.Connection, tran)
                Using deleteSql
                    deleteSql.CommandType = CommandType.Text
                    Try
                        deleteSql.Parameters.AddWithValue("@ReportTechniqueCategory", ReportTechniqueCategory.ToString)
                        Await deleteSql.ExecuteNonQueryAsync
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteSql)
                    End Try
                End Using
            End If

            tran.Commit()
        End Using
        Return reply
    End Function
    ''' <summary>
    ''' Works like the single delete, but for many keys in one statement. The GUIDs are written into
    ''' an IN list instead of being bound as parameters.
    ''' </summary>
    Public Async Function DeleteReportTechniqueCategoryListToSyncAsync(ByVal RecordInSync As Boolean,
                                                         ByVal syncReportTechniqueCategoryGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim tblReportTechniqueCategory As String = "tblReportTechniqueCategory"
        If Me.UseMasterDatabase Then tblReportTechniqueCategory &= "Master"

        ' Builds a quoted, comma-separated list. For example, two GUIDs g1 and g2 give
        ' "'g1','g2'". A comma is added only before the second and later items.
        Dim syncReportTechniqueCategoryGuidList As String = ""
        For Each g In syncReportTechniqueCategoryGuids
            If syncReportTechniqueCategoryGuidList <> "" Then syncReportTechniqueCategoryGuidList &= ","
            ' Guid.ToString gives the same hyphenated text that the upsert stores, so the IN
            ' comparison matches the stored keys.
            syncReportTechniqueCategoryGuidList &= "'" & g.ToString & "'"
        Next

        Using db As New DatabaseConnection
            Dim tran = db.Connection.BeginTransaction(True)

            If RecordInSync Then
                Dim deleteSql As New SqliteCommand("Delete from " & tblReportTechniqueCategory & " where [ReportTechniqueCategory] In (" & syncReportTechniqueCategoryGuidList & ")", db.Connection, tran)
                Using deleteSql
                    deleteSql.CommandType = CommandType.Text
                    Try
                        Await deleteSql.ExecuteNonQueryAsync
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteSql)
                    End Try
                End Using
            Else
                Dim deleteSql As New SqliteCommand("Update " & tblReportTechniqueCategory & " Set RecordDeleted = 1 where [ReportTechniqueCategory] In (" & syncReportTechniqueCategoryGuidList & ")", db.Connection, tran)
                Using deleteSql
                    deleteSql.CommandType = CommandType.Text
                    Try
                        Await deleteSql.ExecuteNonQueryAsync
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteSql)
                    End Try
                End Using
            End If

            tran.Commit()
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Returns rows not flagged as deleted, in the base sort order or by CategoryDsc when the base
    ''' returns none. The optional predicate is raw SQL that goes straight into the where clause.
    ''' </summary>
    Public Async Function ReportTechniqueCategoryLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKReportTechniqueCategoryModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKReportTechniqueCategoryModel)
        Dim list As New List(Of LKReportTechniqueCategoryModel)
        Dim tblReportTechniqueCategory As String = "tblReportTechniqueCategory"
        If Me.UseMasterDatabase Then tblReportTechniqueCategory &= "Master"

        Dim sql As String = ""
        ' The sort order comes from the base proxy, and an empty result falls back to CategoryDsc.
        ' The fallback is qualified with the table name, so it works with either table.
        Dim lookupOrderBy As String = GetLookupListSortOrder()
        If lookupOrderBy = "" Then lookupOrderBy = "order by " & tblReportTechniqueCategory & ".CategoryDsc"

        sql = LookupSQL()

        If Predicate = "" Then
            sql &= " where " & tblReportTechniqueCategory & ".RecordDeleted = 0 " & lookupOrderBy
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot get around the
            ' deletion filter. For example, "a or b" becomes "where (a or b) and tbl.RecordDeleted
            ' = 0".
            sql &= " where (" & Predicate & ") and " & tblReportTechniqueCategory & ".RecordDeleted = 0 " & lookupOrderBy
        End If

        Using db As New DatabaseConnection
            ' The read runs on its own connection with no transaction.
            Using comm As New SqliteCommand(sql, db.Connection)
                Try
                    comm.CommandType = CommandType.Text
                    Using sdr = Await comm.ExecuteReaderAsync
                        Do While sdr.Read
                            list.Add(ReportTechniqueCategoryProxy.ReadLookup(sdr))
                        Loop
                    End Using
                    ' Every readable row goes through ReadLookup, and the full list is set only
                    ' after the reader is done.
                    reply.ModelList = list
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comm)
                    Return reply
                End Try
            End Using
        End Using
    End Function


    ''' <summary>
    ''' Reuses the list lookup with a key predicate, so soft-deleted rows are excluded here too.
    ''' Model is Nothing when no row matches.
    ''' </summary>
    Public Async Function ReportTechniqueCategoryLookupItemAsync(ByVal ReportTechniqueCategory As Guid) As Task(Of ServerLKModelReplyContext(Of LKReportTechniqueCategoryModel))
        Dim reply As New ServerLKModelReplyContext(Of LKReportTechniqueCategoryModel)
        ' The table name must match the one the lookup builds its SQL with, or the qualified
        ' column in the predicate would not resolve.
        Dim tblReportTechniqueCategory As String = If(Me.UseMasterDatabase, "tblReportTechniqueCategoryMaster", "tblReportTechniqueCategory")
        Dim listReply As ServerLKModelListReplyContext(Of LKReportTechniqueCategoryModel) =
            Await ReportTechniqueCategoryLookupAsync(String.Format(tblReportTechniqueCategory & ".ReportTechniqueCategory = '{0}'", ReportTechniqueCategory))
        If listReply.Success Then
            reply.Model = listReply.ModelList.FirstOrDefault
        Else
            ' A failed list lookup passes its error context through to this single-item reply.
            reply.SetError(listReply.ErrorContext, "")
        End If

        Return reply
    End Function
    ''' <summary>
    ''' Sends the paging and archive options as a query string. The defaults give
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000", because Boolean formats as "False" or
    ''' "True".
    ''' </summary>
    Public Async Function GetReportTechniqueCategoryModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ReportTechniqueCategoryModel))
        Dim reply As ServerModelListReplyContext(Of ReportTechniqueCategoryModel)
        Dim parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        reply = Await GetModelListAsync(Of ReportTechniqueCategoryModel)("ReportTechniqueCategory/GetReportTechniqueCategoryModelList", parameters).ConfigureAwait(False)
        Return reply
    End Function

    ''' <summary>
    ''' Fetches one model from the service by key. The GUID is formatted into the query string as
    ''' "ReportTechniqueCategory={guid}".
    ''' </summary>
    Public Async Function GetReportTechniqueCategoryModelAsync(ByVal ReportTechniqueCategory As Guid) As Task(Of ServerModelReplyContext(Of ReportTechniqueCategoryModel))
        Dim reply As ServerModelReplyContext(Of ReportTechniqueCategoryModel)
        Dim parameters As String = String.Format("ReportTechniqueCategory={0}", ReportTechniqueCategory)
        reply = Await GetModelAsync(Of ReportTechniqueCategoryModel)("ReportTechniqueCategory", parameters).ConfigureAwait(False)
        Return reply
    End Function

    ''' <summary>
    ''' Change tracking is reset only after the service accepts the write. After a failure the model
    ''' stays marked as changed, so the same call can send it again.
    ''' </summary>
    Public Async Function UpdateReportTechniqueCategoryModelAsync(ByVal ReportTechniqueCategoryModel As ReportTechniqueCategoryModel) As Task(Of ServerReplyContext)
        Dim retSrvRep As ServerReplyContext
        retSrvRep = Await UpdateModelAsync(Of ReportTechniqueCategoryModel)("ReportTechniqueCategory", ReportTechniqueCategoryModel).ConfigureAwait(False)
        If retSrvRep.Success Then ReportTechniqueCategoryModel.AcceptAllChanges()
        Return retSrvRep
    End Function

    ''' <summary>
    ''' Only added, modified or deleted models are sent, and only those are marked accepted on
    ''' success. An empty input list returns a new reply without calling the service.
    ''' </summary>
    Public Async Function UpdateReportTechniqueCategoryModelListAsync(ByVal ReportTechniqueCategoryModels As List(Of ReportTechniqueCategoryModel)) As Task(Of ServerReplyContext)
        If ReportTechniqueCategoryModels.Count > 0 Then
            Dim changedModels = ReportTechniqueCategoryModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted()).ToList
            Dim reply = Await UpdateModelListAsync(Of ReportTechniqueCategoryModel)("ReportTechniqueCategory", changedModels).ConfigureAwait(False)
            If reply.Success Then
                For Each mdl In changedModels
                    mdl.AcceptAllChanges()
                Next
            End If
            Return reply
        Else
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Fetches one page of records changed since LastSyncDateTime for the given customer and owner.
    ''' The base GetToSyncAsync makes the request, and SyncSplitMode is passed to it as given.
    ''' </summary>
    Public Async Function GetReportTechniqueCategoryToSyncAsync(
                ByVal LastSyncDateTime As Date,
                ByVal Offset As Integer,
                ByVal Take As Integer,
                ByVal CustomerID As Guid,
                ByVal Owner As Guid,
                ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) _
            As Task(Of ServerLKModelListReplyContext(Of ReportTechniqueCategoryModel))
        Dim reply As ServerLKModelListReplyContext(Of ReportTechniqueCategoryModel)
        reply = Await GetToSyncAsync(Of ReportTechniqueCategoryModel)("ReportTechniqueCategory", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
        Return reply
    End Function

    ''' <summary>
    ''' Wraps the single model in a list, so it gets the same find-then-update-or-insert logic and
    ''' transaction handling as the list upsert.
    ''' </summary>
    Public Async Function UpdateReportTechniqueCategoryToSyncAsync(ByVal RecordInSync As Boolean, ByVal ReportTechniqueCategoryModel As ReportTechniqueCategoryModel) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext
        reply = Await UpdateReportTechniqueCategoryListToSyncAsync(RecordInSync, New List(Of ReportTechniqueCategoryModel) From {ReportTechniqueCategoryModel})
        Return reply
    End Function

End Class
