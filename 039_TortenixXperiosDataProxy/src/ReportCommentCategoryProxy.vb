' Keeps a local SQLite copy of report comment categories in step with a remote service and reads
' that copy back as lookup lists. ValidateLocalTable runs first: it drops and recreates the local
' table when the table is missing or its stored column version differs. The ToSync methods then
' upsert or delete local rows, recording in ModifiedDateTime and LastSyncDateTime whether each row
' matches the server or still has a local change. The lookup methods read rows that are not
' soft-deleted. The remaining Get/Update methods pass models to request helpers inherited from the
' base proxy.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' The name of every local table comes from UseMasterDatabase. It is "tblReportCommentCategory",
''' with "Master" appended when the flag is set, so one proxy instance always reads and writes the
''' same table.
''' </summary>
Public Class ReportCommentCategoryProxy : Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds a proxy for calls that carry an API key. UseUnauthorisedAPIService defaults to True
    ''' here but to False in the Boolean-only constructor, so the two overloads pick different
    ''' services unless the caller states it.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets only the master-table flag and the service choice; APIKey keeps whatever value the base
    ''' class gives it.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' The reply's ReplyObject is True when the table already existed at the current version, and
    ''' False when it was created or rebuilt. Success is False on the first failed step, and a
    ''' rebuilt table holds no rows until a sync refills them.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim sqlTableName As String = "tblReportCommentCategory"
        If UseMasterDatabase Then sqlTableName &= "Master"
        Using con As New DatabaseConnection
            ' The table is rebuilt whenever this number differs from the version stored for the
            ' table. For example, a stored 0 against 1 drops the table and recreates it from the
            ' model's create statements.
            Dim currentSQLiteVersion = 1 ' increment this value to ensure that column changes to the underlying table are populated
            'To check the local table to see if the column structure is correct.
            Dim remcolver = LocalDatabase.GetLocalObjectVersionNo(sqlTableName, con.Connection)
            ' A failed version read stops validation before anything is dropped or created.
            If remcolver.Success = False Then
                reply = remcolver.AsServerObjectReplyContext(False)
                Return reply
            End If
            Dim dbTableExists = LocalDatabase.TableExists(sqlTableName, con.Connection)
            If dbTableExists.Success = False Then
                ' The TableExists reply is already the right type, so it is returned unchanged,
                ' carrying its own ReplyObject and error.
                Return dbTableExists
            End If
            If remcolver.ReplyObject <> currentSQLiteVersion OrElse
                    dbTableExists.ReplyObject = False Then
                ' The table is dropped only if it exists, so a first run goes straight to the
                ' create statements.
                If dbTableExists.ReplyObject = True Then
                    Dim res = LocalDatabase.ExecuteLocalSQL("Drop table " & sqlTableName & "", con.Connection)
                    If res.Success = False Then
                        reply.Success = False
                        reply.ErrorContext = res.ErrorContext
                        Return reply
                    End If
                End If
                ' The model supplies a list of statements for the chosen table. Each is run in
                ' order, and the loop stops at the first failure, which can leave the table only
                ' partly built.
                Dim strcreate = ReportCommentCategoryModel.GetCreateSQLite(UseMasterDatabase)
                For Each strC In strcreate
                    Dim errmsg = LocalDatabase.ExecuteLocalSQL(strC, con.Connection)
                    If errmsg.Success = False Then
                        reply.Success = False
                        reply.ErrorContext = errmsg.ErrorContext
                        Return reply
                    End If
                Next
                ' False tells the caller that the table was rebuilt rather than found valid.
                reply.ReplyObject = False
            End If
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Maps one row into a lookup model. The key column holds text, which Guid.Parse turns back
    ''' into a Guid. This matches the ToString form the write methods store.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKReportCommentCategoryModel
        Dim retval = New LKReportCommentCategoryModel
        retval.ReportCommentCategory = Guid.Parse(sdr("ReportCommentCategory"))
        retval.CategoryDsc = sdr("CategoryDsc")
        retval.Archive = sdr("Archive")
        Return retval
    End Function

    ''' <summary>
    ''' Selects every column of the chosen table without a filter. ReportCommentCategoryLookupAsync
    ''' appends the WHERE and ORDER BY clauses.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim sqlTableName As String = "tblReportCommentCategory"
        If UseMasterDatabase Then sqlTableName &= "Master"
        Return "Select * from " & sqlTableName & ""
    End Function

    ''' <summary>
    ''' Upserts each model inside one transaction: it looks up the key, then updates the row if
    ''' found or inserts it if not. Any failure returns before Commit, so disposing the uncommitted
    ''' transaction rolls back every row written so far, and the reply's error context holds the
    ''' failing command's text.
    ''' </summary>
    Public Async Function UpdateReportCommentCategoryListToSyncAsync(RecordInSync As Boolean, ReportCommentCategoryModels As List(Of ReportCommentCategoryModel)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim sqlTableName As String = "tblReportCommentCategory"
        If UseMasterDatabase Then sqlTableName &= "Master"
        Using scnn As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction. The three
            ' commands below are built once and reused for every model, with their parameters
            ' cleared each time.
            Using sTrans = scnn.Connection.BeginTransaction(True)
                Using cmdselect As New SqliteCommand("Select [ReportCommentCategory] from " & sqlTableName & " where ReportCommentCategory = @ReportCommentCategory",
                                                      scnn.Connection, sTrans)
                    cmdselect.CommandType = CommandType.Text
                    ' The key is also written in the SET list, with the same value used in the
                    ' WHERE clause, so the key never changes.
                    Using cmdup As New SqliteCommand("Update " & sqlTableName & " Set [ReportCommentCategory] = @ReportCommentCategory," &
                                                 "[CategoryDsc] = @CategoryDsc," &
                                                 "[Archive] = @Archive," &
                                                 "[ModifiedDateTime] = @ModifiedDateTime, " &
                                                 "[LastSyncDateTime] = @LastSyncDateTime " &
                                                 "Where  [ReportCommentCategory]= @ReportCommentCategory",
                                                scnn.Connection, sTrans)
                        cmdup.CommandType = CommandType.Text

                        ' New rows are always inserted with RecordDeleted set to 0, so an inserted
                        ' category shows in lookups at once.
                        Using cmdins As New SqliteCommand("Insert into " & sqlTableName & "([ReportCommentCategory]," &
                                                            "[CategoryDsc]," &
                                                            "[Archive]," &
                                                            "[ModifiedDateTime]," &
                                                            "[LastSyncDateTime]," &
                                                            "[RecordDeleted]) values (@ReportCommentCategory," &
                                                            "@CategoryDsc," &
                                                            "@Archive," &
                                                            "@ModifiedDateTime," &
                                                            "@LastSyncDateTime," &
                                                            "0)",
                                                      scnn.Connection, sTrans)
                            cmdins.CommandType = CommandType.Text
                            Try
                                For Each ReportCommentCategoryModel In ReportCommentCategoryModels
                                    Dim recordExists = False
                                    ' The parameters are cleared so that values from the previous
                                    ' model do not pile up on the reused command.
                                    cmdselect.Parameters.Clear()
                                    cmdselect.Parameters.AddWithValue("@ReportCommentCategory", ReportCommentCategoryModel.ReportCommentCategory.ToString)
                                    Try
                                        Using sdr As SqliteDataReader = Await cmdselect.ExecuteReaderAsync
                                            ' Any returned row marks the key as present; the row's
                                            ' contents are not read.
                                            Do While sdr.Read
                                                recordExists = True
                                            Loop
                                        End Using
                                    Catch ex As Exception
                                        reply.Success = False
                                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdselect)
                                        Return reply
                                    End Try
                                    If recordExists Then
                                        'Need to update the Table
                                        cmdup.Parameters.Clear()
                                        Try
                                            cmdup.Parameters.AddWithValue("@ReportCommentCategory", ReportCommentCategoryModel.ReportCommentCategory.ToString)
                                            cmdup.Parameters.AddWithValue("@CategoryDsc", ReportCommentCategoryModel.CategoryDsc)
                                            cmdup.Parameters.AddWithValue("@Archive", ReportCommentCategoryModel.Archive)
                                            ' RecordInSync True means the row now matches the
                                            ' server, so ModifiedDateTime is cleared and
                                            ' LastSyncDateTime is set to now. False marks a local
                                            ' change: ModifiedDateTime becomes now and the model's
                                            ' own LastSyncDateTime is kept.
                                            If RecordInSync Then
                                                cmdup.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                ' Timestamps are stored as text with milliseconds.
                                                ' For example, 2:05:07.042 pm becomes "...
                                                ' 14:05:07.042", a fixed-width form that sorts in
                                                ' time order.
                                                cmdup.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                cmdup.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                cmdup.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ReportCommentCategoryModel.LastSyncDateTime))
                                            End If
                                            Await cmdup.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            reply.Success = False
                                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdup)
                                            Return reply
                                        End Try
                                    Else
                                        'Need to insert record into table
                                        Try
                                            cmdins.Parameters.Clear()
                                            cmdins.Parameters.AddWithValue("@ReportCommentCategory", ReportCommentCategoryModel.ReportCommentCategory.ToString)
                                            cmdins.Parameters.AddWithValue("@CategoryDsc", ReportCommentCategoryModel.CategoryDsc)
                                            cmdins.Parameters.AddWithValue("@Archive", ReportCommentCategoryModel.Archive)

                                            ' The same in-sync or local-change rule as the update
                                            ' branch applies to new rows.
                                            If RecordInSync Then
                                                cmdins.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                cmdins.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                cmdins.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                cmdins.Parameters.AddWithValue("@LastSyncDateTime",
                                                                               String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ReportCommentCategoryModel.LastSyncDateTime))
                                            End If
                                            Await cmdins.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            reply.Success = False
                                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdins)
                                            Return reply
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                ' This outer handler catches failures outside the three
                                ' per-command handlers and records the connection string instead
                                ' of a command.
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                reply.ErrorContext.AdditionalInformation = "Connection String : " & scnn.Connection.ConnectionString
                                Return reply
                            End Try
                        End Using
                    End Using
                End Using
                ' Reached only when every model succeeded, because each failure path returns
                ' earlier.
                sTrans.Commit()
            End Using
        End Using
        Return reply
    End Function


    ''' <summary>
    ''' RecordInSync True removes the row outright, since the server already knows it is gone. False
    ''' only sets RecordDeleted to 1, which hides the row from lookups but keeps it locally.
    ''' </summary>
    Public Async Function DeleteReportCommentCategoryToSyncAsync(RecordInSync As Boolean, ReportCommentCategory As Guid) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim sqlTableName As String = "tblReportCommentCategory"
        If UseMasterDatabase Then sqlTableName &= "Master"
        Using scnn As New DatabaseConnection
            Using strans = scnn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmddel As New SqliteCommand("Delete from " & sqlTableName & " where [ReportCommentCategory] = @ReportCommentCategory", scnn.Connection, strans)
                        cmddel.CommandType = CommandType.Text
                        Try
                            cmddel.Parameters.AddWithValue("@ReportCommentCategory", ReportCommentCategory.ToString)
                            Await cmddel.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' The failure is recorded in the reply, but the method carries on to
                            ' Commit instead of returning early.
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmddel)
                        End Try
                    End Using
                Else
                    Using cmddel As New SqliteCommand("Update " & sqlTableName & " Set RecordDeleted = 1 where [ReportCommentCategory] = @ReportCommentCategory", scnn.Connection, strans)
                        cmddel.CommandType = CommandType.Text
                        Try
                            cmddel.Parameters.AddWithValue("@ReportCommentCategory", ReportCommentCategory.ToString)
                            Await cmddel.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmddel)
                        End Try
                    End Using
                End If
                ' Commit runs on both branches, including after a caught failure.
                strans.Commit()
            End Using
        End Using

        Return reply

    End Function

    ''' <summary>
    ''' This is the list form of the single delete. The keys are joined into one IN clause, so each
    ''' call runs one statement for all of them.
    ''' </summary>
    Public Async Function DeleteReportCommentCategoryListToSyncAsync(RecordInSync As Boolean, syncReportCommentCategoryGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim sqlTableName As String = "tblReportCommentCategory"
        If UseMasterDatabase Then sqlTableName &= "Master"
        ' Each Guid is quoted and joined with commas. For two keys a and b this builds "'a','b'",
        ' matching the text form stored by the upsert.
        Dim syncReportCommentCategoryGuidList = ""
        For Each syncReportCommentCategoryGuid In syncReportCommentCategoryGuids
            If syncReportCommentCategoryGuidList <> "" Then
                syncReportCommentCategoryGuidList &= ","
            End If
            syncReportCommentCategoryGuidList &= "'" & syncReportCommentCategoryGuid.ToString & "'"
        Next

        Using scnn As New DatabaseConnection
            Using strans = scnn.Connection.BeginTransaction(True)
                ' The same rule as the single delete applies: in-sync rows are removed, and other
                ' rows are soft-deleted by setting RecordDeleted to 1.
                If RecordInSync Then
                    Using cmddel As New SqliteCommand("Delete from " & sqlTableName & " where [ReportCommentCategory] In (" & syncReportCommentCategoryGuidList & ")", scnn.Connection, strans)
                        cmddel.CommandType = CommandType.Text
                        Try
                            Await cmddel.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmddel)
                        End Try
                    End Using
                Else
                    Using cmddel As New SqliteCommand("Update " & sqlTableName & " Set RecordDeleted = 1 where [ReportCommentCategory] In (" & syncReportCommentCategoryGuidList & ")", scnn.Connection, strans)
                        cmddel.CommandType = CommandType.Text
                        Try
                            Await cmddel.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmddel)
                        End Try
                    End Using
                End If
                ' Commit is reached whether or not the statement failed; any failure shows only in
                ' the reply.
                strans.Commit()
            End Using
        End Using

        Return reply

    End Function


    ''' <summary>
    ''' Predicate is raw SQL text and is placed in parentheses so that its own OR clauses cannot
    ''' bypass the RecordDeleted filter. Soft-deleted rows are always left out.
    ''' </summary>
    Public Async Function ReportCommentCategoryLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKReportCommentCategoryModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKReportCommentCategoryModel)
        Dim retlst As New List(Of LKReportCommentCategoryModel)
        Dim sqlText As String
        Dim sqlTableName As String = "tblReportCommentCategory"
        If UseMasterDatabase Then sqlTableName &= "Master"
        sqlText = ""
        ' A sort order from the base class takes priority. Only when it is empty are rows ordered
        ' by CategoryDsc.
        Dim LookupOrder = GetLookupListSortOrder()
        If LookupOrder = "" Then
            LookupOrder = "order by " & sqlTableName & ".CategoryDsc"
        End If
        sqlText = LookupSQL()
        If Predicate = "" Then
            ' With no predicate on the master table, the query is "Select * from
            ' tblReportCommentCategoryMaster where tblReportCommentCategoryMaster.RecordDeleted =
            ' 0 order by tblReportCommentCategoryMaster.CategoryDsc".
            sqlText &= " where " & sqlTableName & ".RecordDeleted = 0 " & LookupOrder
        Else
            sqlText &= " where (" & Predicate & ") and " & sqlTableName & ".RecordDeleted = 0 " & LookupOrder
        End If

        Using scnn As New DatabaseConnection
            Using cmdser As New SqliteCommand(sqlText, scnn.Connection)
                Try
                    cmdser.CommandType = CommandType.Text
                    Using sdr = Await cmdser.ExecuteReaderAsync
                        Do While sdr.Read
                            retlst.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    ' ModelList is set only after the whole reader loop finishes, so a failure
                    ' part way through leaves it unset rather than partly filled.
                    reply.ModelList = retlst
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdser)
                End Try
            End Using
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Builds a predicate on the key column and reuses the list lookup. Model is Nothing when no
    ''' row matches or the row is soft-deleted, and that case still counts as a success.
    ''' </summary>
    Public Async Function ReportCommentCategoryLookupItemAsync(ReportCommentCategory As Guid) As Task(Of ServerLKModelReplyContext(Of LKReportCommentCategoryModel))
        Dim reply As New ServerLKModelReplyContext(Of LKReportCommentCategoryModel)
        Dim lookupModelListReply As ServerLKModelListReplyContext(Of LKReportCommentCategoryModel)
        Dim sqlTableName As String = If(UseMasterDatabase, "tblReportCommentCategoryMaster", "tblReportCommentCategory")
        ' String.Format writes the Guid in its default form, the same form the write methods
        ' store, so the text comparison matches.
        lookupModelListReply = Await ReportCommentCategoryLookupAsync(String.Format(sqlTableName & ".ReportCommentCategory = '{0}'", ReportCommentCategory))
        If lookupModelListReply.Success Then
            reply.Model = lookupModelListReply.ModelList.FirstOrDefault
        Else
            ' The list lookup's error context is copied into the single-item reply, so a failed
            ' read is not mistaken for "not found".
            reply.SetError(lookupModelListReply.ErrorContext, "")
        End If
        Return reply
    End Function


    ''' <summary>
    ''' Sends the paging and archive options as a query string to the list endpoint. With the
    ''' defaults this is "IncludeArchive=False&amp;Offset=0&amp;Take=10000".
    ''' </summary>
    Public Async Function GetReportCommentCategoryModelListAsync(Optional IncludeArchive As Boolean = False,
                                                  Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ReportCommentCategoryModel))
        Dim getParameters As String
        getParameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of ReportCommentCategoryModel)("ReportCommentCategory/GetReportCommentCategoryModelList", getParameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends the key and the dependants mask as query parameters to the single-model endpoint. The
    ''' mask value is passed through unchanged.
    ''' </summary>
    Public Async Function GetReportCommentCategoryModelAsync(ReportCommentCategory As Guid, ReportCommentCategoryDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of ReportCommentCategoryModel))
        Dim getParameters As String
        getParameters = $"ReportCommentCategory={ReportCommentCategory}&ReportCommentCategoryDependantsMask={ReportCommentCategoryDependantsMask}"
        Return Await GetModelAsync(Of ReportCommentCategoryModel)("ReportCommentCategory", getParameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Change tracking is reset only after a successful save, so a failed save keeps the model's
    ''' pending changes for a retry.
    ''' </summary>
    Public Async Function UpdateReportCommentCategoryModelAsync(ReportCommentCategoryModel As ReportCommentCategoryModel) As Task(Of ServerReplyContext)
        Dim reply = Await UpdateModelAsync("ReportCommentCategory", ReportCommentCategoryModel).ConfigureAwait(False)
        If reply.Success Then
            ReportCommentCategoryModel.AcceptAllChanges()
        End If
        Return reply
    End Function

    ''' <summary>
    ''' Only models that are added, modified or deleted are sent, and only those have their tracking
    ''' reset on success. An empty input list makes no call and returns a new default reply.
    ''' </summary>
    Public Async Function UpdateReportCommentCategoryModelListAsync(ReportCommentCategoryModels As List(Of ReportCommentCategoryModel)) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext
        Dim updateModelList As List(Of ReportCommentCategoryModel)

        If ReportCommentCategoryModels.Count > 0 Then
            ' A non-empty list with no changed models still produces a call, with an empty update
            ' list.
            updateModelList = ReportCommentCategoryModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            reply = Await UpdateModelListAsync("ReportCommentCategory", updateModelList).ConfigureAwait(False)
            If reply.Success Then
                For Each mdl In updateModelList
                    mdl.AcceptAllChanges()
                Next
            End If
        Else
            reply = New ServerReplyContext
        End If
        Return reply
    End Function

    ''' <summary>
    ''' Fetches one page of models for the sync, selected by the last sync time, customer, owner and
    ''' split mode. All of these are passed unchanged to the inherited helper.
    ''' </summary>
    Public Async Function GetReportCommentCategoryToSyncAsync(ByVal LastSyncDateTime As DateTime,
                                                       ByVal Offset As Integer, ByVal Take As Integer,
                                                       CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ReportCommentCategoryModel))
        Return Await GetToSyncAsync(Of ReportCommentCategoryModel)("ReportCommentCategory", LastSyncDateTime, Offset, Take,
                                                                CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-element list, so it follows the same upsert path and
    ''' transaction as the list version.
    ''' </summary>
    Public Async Function UpdateReportCommentCategoryToSyncAsync(RecordInSync As Boolean, ReportCommentCategoryModel As ReportCommentCategoryModel) As Task(Of ServerReplyContext)
        Return Await UpdateReportCommentCategoryListToSyncAsync(RecordInSync, New List(Of ReportCommentCategoryModel) From {ReportCommentCategoryModel})
    End Function

End Class
