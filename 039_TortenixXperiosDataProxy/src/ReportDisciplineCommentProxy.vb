' Keeps a local SQLite table of report-discipline-comment rows in step with a server API, and
' forwards model reads and writes to that API through helpers inherited from TortenixBaseProxy.
' Each local method works out its own table name, "tblReportDisciplineComment" with "Master"
' appended when UseMasterDatabase is set, so that flag picks the table for every call made after
' it is set. ValidateLocalTable creates or rebuilds the table that the sync methods write and the
' lookup methods read. The sync methods upsert or delete rows inside a transaction and stamp
' timestamps according to RecordInSync. The lookup methods read non-deleted rows back through
' ReadLookup.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports System.Reflection

Public Class ReportDisciplineCommentProxy
    Inherits TortenixBaseProxy

#Region "Constructors"

    ''' <summary>
    ''' Only runs the base constructor, so the API key, the master flag and the unauthorised-service
    ''' flag keep whatever defaults the base class gives them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload below, so
    ''' choosing between overloads also changes which API service is used.
    ''' </summary>
    Public Sub New(APIKey As String,
                   Optional UseMaster As Boolean = False,
                   Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, so any server call goes out with whatever key the base class already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean,
                   Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Database Functions"

    ''' <summary>
    ''' ReplyObject True means the table already existed at the expected version. False means it was
    ''' just dropped and recreated, or created for the first time. A failure comes back with Success
    ''' False and the ErrorContext of the step that failed.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim strTable As String = "tblReportDisciplineComment"
        If UseMasterDatabase Then strTable += "Master"
        Using ldc As New DatabaseConnection
            ' The schema version this code expects. If the stored version differs, for example 0
            ' stored against 1 expected, the table is rebuilt.
            Dim localVersionNo As Integer = 1
            Dim sqlReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(strTable, ldc.Connection)
            ' A failed version query is converted to a Boolean reply whose ReplyObject is False,
            ' so the caller sees the error and no table work is attempted.
            If Not sqlReply.Success Then Return sqlReply.AsServerObjectReplyContext(Of Boolean)(False)
            Dim existsReply = LocalDatabase.TableExists(strTable, ldc.Connection)
            ' The existence reply is returned as it stands, which works because it already has the
            ' ServerObjectReplyContext(Of Boolean) return type.
            If Not existsReply.Success Then Return existsReply
            ' Rebuilds when the version differs or the table is missing. Example: table present
            ' but stored version 0, so it is dropped and recreated. Table missing, so it is only
            ' created.
            If sqlReply.ReplyObject <> localVersionNo OrElse existsReply.ReplyObject = False Then
                Dim sqlReply2 As ServerReplyContext = Nothing
                ' The drop runs only when the table exists. Otherwise sqlReply2 stays Nothing and
                ' the failure check just below is skipped.
                If existsReply.ReplyObject = True Then sqlReply2 = LocalDatabase.ExecuteLocalSQL("Drop table " & If(strTable, ""), ldc.Connection)
                If sqlReply2 IsNot Nothing AndAlso Not sqlReply2.Success Then
                    rc.Success = False
                    rc.ErrorContext = sqlReply2.ErrorContext
                    Return rc
                End If
                ' The model supplies the ordered CREATE statements for the normal or Master
                ' variant. They run one by one, and the first failure ends the method with that
                ' statement's error.
                Dim sqlList As List(Of String) = ReportDisciplineCommentModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql In sqlList
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, ldc.Connection)
                    If Not createReply.Success Then
                        rc.Success = False
                        rc.ErrorContext = createReply.ErrorContext
                        Return rc
                    End If
                Next
                ' Tells the caller the table is new and empty, even though the overall reply is
                ' still successful.
                rc.ReplyObject = False
            End If

        End Using
        Return rc
    End Function

    ''' <summary>
    ''' Maps the reader's current row by column name. The two key columns must hold GUID text, or
    ''' Guid.Parse throws. ReportComment may be NULL and goes through ReadSQLiteNullable. Archive is
    ''' converted with CBool.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKReportDisciplineCommentModel
        Return New LKReportDisciplineCommentModel With {.ReportDisciplineComment = Guid.Parse(sdr("ReportDisciplineComment")),
                                                        .ReportDiscipline = Guid.Parse(sdr("ReportDiscipline")),
                                                        .ReportComment = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ReportComment"), "Guid"),
                                                        .Archive = CBool(sdr("Archive"))
                                                        }
    End Function

    ''' <summary>
    ''' Returns only the SELECT with no WHERE or ORDER BY. ReportDisciplineCommentLookupAsync
    ''' appends the RecordDeleted filter, any predicate and the sort order.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim strTable As String = "tblReportDisciplineComment"
        If UseMasterDatabase Then strTable += "Master"
        Return "Select * from " & If(strTable, "")
    End Function

    ''' <summary>
    ''' Server call rather than a local read. The GUID is put into the query string in its default
    ''' text form as ReportDiscipline=&lt;guid&gt;.
    ''' </summary>
    Public Async Function SelectCommentsByReportDisciplineAsync(ReportDiscipline As Guid) As Task(Of ServerModelListReplyContext(Of ReportDisciplineComment_SelectCommentsByReportDisciplineModel))
        Dim Params As String = $"ReportDiscipline={ReportDiscipline}"
        Return Await GetModelListAsync(Of ReportDisciplineComment_SelectCommentsByReportDisciplineModel)("ReportDisciplineComment/SelectCommentsByReportDiscipline", Params).ConfigureAwait(False)
    End Function

#End Region

#Region "Sync Functions"

    ''' <summary>
    ''' Delegates to the base paging helper under the entity name "ReportDisciplineComment". Offset
    ''' and Take select the page, and LastSyncDateTime, CustomerID, Owner and SyncSplitMode are
    ''' passed through unchanged.
    ''' </summary>
    Public Async Function GetReportDisciplineCommentToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ReportDisciplineCommentModel))
        Return Await GetToSyncAsync(Of ReportDisciplineCommentModel)("ReportDisciplineComment", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so it takes the same transactional upsert path as
    ''' a batch.
    ''' </summary>
    Public Async Function UpdateReportDisciplineCommentToSyncAsync(RecordInSync As Boolean, ReportDisciplineCommentModel As ReportDisciplineCommentModel) As Task(Of ServerReplyContext)
        Return Await UpdateReportDisciplineCommentListToSyncAsync(RecordInSync, New List(Of ReportDisciplineCommentModel) From {ReportDisciplineCommentModel})
    End Function

    ''' <summary>
    ''' Upserts every model into the local table in one transaction. Each row is looked up by key to
    ''' choose between UPDATE and INSERT. The three commands are built once and have their
    ''' parameters cleared for each row. Commit is reached only if every row succeeds. An empty list
    ''' commits an empty transaction and returns the default reply.
    ''' </summary>
    Public Async Function UpdateReportDisciplineCommentListToSyncAsync(RecordInSync As Boolean, ReportDisciplineCommentModels As List(Of ReportDisciplineCommentModel)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim table As String = "tblReportDisciplineComment"
        If UseMasterDatabase Then table += "Master"
        Using dc As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, BeginTransaction(True) starts a deferred transaction,
            ' which takes its database locks at the first read or write rather than at once.
            Using txn = dc.Connection.BeginTransaction(True)
                Try

                    ' Every command is given txn because Microsoft.Data.Sqlite refuses to run a
                    ' command on a connection with an open transaction unless the command is bound
                    ' to that transaction.
                    Using cmdSelect As New SqliteCommand("Select [ReportDisciplineComment] from " & table & " where ReportDisciplineComment = @ReportDisciplineComment", dc.Connection, txn)
                        cmdSelect.CommandType = CommandType.Text

                        ' SET repeats the key column with its own value. RecordDeleted is not in
                        ' the SET list, so a row flagged as deleted stays flagged after an update.
                        Using cmdUpdate As New SqliteCommand("Update " & table & " Set [ReportDisciplineComment] = @ReportDisciplineComment,[ReportDiscipline] = @ReportDiscipline,[ReportComment] = @ReportComment,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportDisciplineComment]= @ReportDisciplineComment", dc.Connection, txn)
                            cmdUpdate.CommandType = CommandType.Text

                            ' New rows always start with RecordDeleted = 0, which makes them
                            ' visible to the lookup methods, since those filter on RecordDeleted =
                            ' 0.
                            Using cmdInsert As New SqliteCommand("Insert into " & table & "([ReportDisciplineComment],[ReportDiscipline],[ReportComment],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportDisciplineComment,@ReportDiscipline,@ReportComment,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dc.Connection, txn)
                                cmdInsert.CommandType = CommandType.Text

                                For Each mdl In ReportDisciplineCommentModels
                                    Dim recordExists As Boolean = False
                                    ' Clearing first is needed because the same command object is
                                    ' reused for every model in the loop.
                                    cmdSelect.Parameters.Clear()
                                    cmdSelect.Parameters.AddWithValue("@ReportDisciplineComment", mdl.ReportDisciplineComment.ToString)
                                    Try
                                        Using sdr = Await cmdSelect.ExecuteReaderAsync()
                                            ' The rows are only counted for existence. Any match
                                            ' sets recordExists, and the key is expected to be
                                            ' unique.
                                            While Await sdr.ReadAsync
                                                recordExists = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        ' A failed existence check also returns before Commit, so
                                        ' the whole batch rolls back. The failing command's text
                                        ' and parameters are attached for diagnosis.
                                        rc.Success = False
                                        rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                        rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                                        Return rc
                                    End Try

                                    If recordExists Then
                                        cmdUpdate.Parameters.Clear()
                                        Try
                                            cmdUpdate.Parameters.AddWithValue("@ReportDisciplineComment", mdl.ReportDisciplineComment.ToString)
                                            cmdUpdate.Parameters.AddWithValue("@ReportDiscipline", mdl.ReportDiscipline.ToString)
                                            ' ReportComment is optional. SetSQLiteNullable
                                            ' converts it to a value SQLite can store, either GUID
                                            ' text or a null.
                                            cmdUpdate.Parameters.AddWithValue("@ReportComment", CoreFunctions.SetSQLiteNullable(mdl.ReportComment, "Guid"))
                                            cmdUpdate.Parameters.AddWithValue("@Archive", mdl.Archive)
                                            ' RecordInSync True means the row now matches the
                                            ' server: ModifiedDateTime is cleared and
                                            ' LastSyncDateTime becomes the local clock time. False
                                            ' means a pending local edit: ModifiedDateTime becomes
                                            ' now and the model's own LastSyncDateTime is kept.
                                            If RecordInSync Then
                                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                ' Times are stored as text in the "yyyy-MM-dd
                                                ' HH:mm:ss.fff" pattern from Date.Now, which is
                                                ' local time rather than UTC. A time of 14:05:09.123
                                                ' is written with "14:05:09.123" as its time part.
                                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                            Else
                                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{mdl.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                            End If
                                            Await cmdUpdate.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            ' An update failure returns before Commit as well, so
                                            ' rows already written in this call are rolled back
                                            ' with it.
                                            rc.Success = False
                                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                                            Return rc
                                        End Try
                                    Else
                                        cmdInsert.Parameters.Clear()
                                        Try
                                            cmdInsert.Parameters.AddWithValue("@ReportDisciplineComment", mdl.ReportDisciplineComment.ToString)
                                            cmdInsert.Parameters.AddWithValue("@ReportDiscipline", mdl.ReportDiscipline.ToString)
                                            ' Same nullable handling as the update, so an absent
                                            ' ReportComment is stored in the same form whichever
                                            ' branch runs.
                                            cmdInsert.Parameters.AddWithValue("@ReportComment", CoreFunctions.SetSQLiteNullable(mdl.ReportComment, "Guid"))
                                            cmdInsert.Parameters.AddWithValue("@Archive", mdl.Archive)
                                            If RecordInSync Then
                                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                            Else
                                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{mdl.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                            End If
                                            Await cmdInsert.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            rc.Success = False
                                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                                            ' An insert failure returns before the Commit, so rows
                                            ' written before the failing one are rolled back.
                                            Return rc
                                        End Try
                                    End If
                                Next
                            End Using
                        End Using
                    End Using
                Catch ex As Exception
                    ' An error outside the per-row handlers also returns before Commit, so the batch
                    ' is rolled back.
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = "Connection String : " & dc.Connection.ConnectionString
                    Return rc
                End Try


                ' Reached only when no handler returned early, which means every model in the list
                ' was written.
                txn.Commit()
            End Using
        End Using

        Return rc
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row physically. False only sets RecordDeleted = 1, which hides
    ''' the row from the lookup methods but keeps it in the table. The catch blocks record the error
    ''' in rc and then fall through to the Commit below.
    ''' </summary>
    Public Async Function DeleteReportDisciplineCommentToSyncAsync(RecordInSync As Boolean, ReportDisciplineComment As Guid) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim table As String = "tblReportDisciplineComment"
        If UseMasterDatabase Then table += "Master"
        Using dc As New DatabaseConnection
            Using txn = dc.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using cmdDeleteSQLite As New SqliteCommand("Delete from " & table & " where [ReportDisciplineComment] = @ReportDisciplineComment", dc.Connection, txn)
                        cmdDeleteSQLite.CommandType = CommandType.Text
                        Try
                            ' The key is bound as GUID text, matching the form the upsert writes.
                            cmdDeleteSQLite.Parameters.AddWithValue("@ReportDisciplineComment", ReportDisciplineComment.ToString)
                            Await cmdDeleteSQLite.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteSQLite)
                        End Try
                    End Using
                Else
                    ' Soft delete: only the flag changes, and ModifiedDateTime and
                    ' LastSyncDateTime are left as they were.
                    Using cmdDeleteSQLite As New SqliteCommand("Update " & table & " Set RecordDeleted = 1 where [ReportDisciplineComment] = @ReportDisciplineComment", dc.Connection, txn)
                        cmdDeleteSQLite.CommandType = CommandType.Text
                        Try
                            cmdDeleteSQLite.Parameters.AddWithValue("@ReportDisciplineComment", ReportDisciplineComment.ToString)
                            Await cmdDeleteSQLite.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteSQLite)
                        End Try
                    End Using
                End If

                txn.Commit()
            End Using
        End Using

        Return rc
    End Function

    ''' <summary>
    ''' Same two modes as the single-row delete, applied to many keys with one statement. The GUIDs
    ''' are built into a quoted IN list instead of being bound as parameters.
    ''' </summary>
    Public Async Function DeleteReportDisciplineCommentListToSyncAsync(RecordInSync As Boolean, syncReportDisciplineCommentGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim table As String = "tblReportDisciplineComment"
        If UseMasterDatabase Then table += "Master"

        ' Example: two GUIDs a and b give 'a','b'. With an empty list Ids stays empty and the
        ' statement ends in "In ()", which SQLite accepts and which matches no rows.
        Dim Ids As String = ""
        For Each item In syncReportDisciplineCommentGuids
            If Ids <> "" Then Ids += ","
            Ids += $"'{item.ToString}'"
        Next


        Using dc As New DatabaseConnection
            Using txn = dc.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using cmdDeleteSQLite As New SqliteCommand("Delete from " & table & " where [ReportDisciplineComment] In (" & Ids & ")", dc.Connection, txn)
                        cmdDeleteSQLite.CommandType = CommandType.Text
                        Try
                            Await cmdDeleteSQLite.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteSQLite)
                        End Try
                    End Using
                Else
                    Using cmdDeleteSQLite As New SqliteCommand("Update " & table & " Set RecordDeleted = 1 where [ReportDisciplineComment] In (" & Ids & ")", dc.Connection, txn)
                        cmdDeleteSQLite.CommandType = CommandType.Text
                        Try
                            Await cmdDeleteSQLite.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteSQLite)
                        End Try
                    End Using
                End If


                ' Commit runs whether or not the statement raised an error. In that case rc
                ' carries the failure recorded by the catch.
                txn.Commit()
            End Using
        End Using
        Return rc
    End Function


#End Region

#Region "Lookup Functions"

    ''' <summary>
    ''' Predicate is raw SQL text combined with the RecordDeleted = 0 filter. An empty Predicate
    ''' returns every non-deleted row. A failure returns an empty ModelList together with the error
    ''' details.
    ''' </summary>
    Public Async Function ReportDisciplineCommentLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKReportDisciplineCommentModel))
        Dim rc As New ServerLKModelListReplyContext(Of LKReportDisciplineCommentModel)
        Dim rdcs As New List(Of LKReportDisciplineCommentModel)
        Dim table As String = "tblReportDisciplineComment"
        Dim sql As String = ""
        If UseMasterDatabase Then table += "Master"
        ' A non-empty sort order from the base class takes priority. Otherwise rows are ordered by
        ' ReportDiscipline, using the table-qualified column.
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " + table + ".ReportDiscipline"
        sql = LookupSQL()

        If Predicate = "" Then
            sql += " where " & table & ".RecordDeleted = 0 " & SortOrder
        Else
            ' The parentheses keep an OR inside the predicate from escaping the filter. Example:
            ' "a = 1 or b = 2" becomes "(a = 1 or b = 2) and ...RecordDeleted = 0".
            sql += " where (" + Predicate + ") and " & table & ".RecordDeleted = 0 " & SortOrder
        End If

        Using dc As New DatabaseConnection

            Using cmd As New SqliteCommand(sql, dc.Connection)

                Try
                    cmd.CommandType = CommandType.Text

                    Using sdr = Await cmd.ExecuteReaderAsync
                        ' Each row is converted by ReadLookup, so this SELECT must return the
                        ' columns ReadLookup reads by name.
                        While sdr.Read
                            rdcs.Add(ReadLookup(sdr))
                        End While
                    End Using

                    ' ModelList is set only after every row has been read, so a read that throws
                    ' part way through leaves it unassigned.
                    rc.ModelList = rdcs

                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rc
                End Try

            End Using

        End Using

        Return rc
    End Function

    ''' <summary>
    ''' Builds a predicate on the table-qualified key and keeps the first match. Model is Nothing
    ''' when no non-deleted row has that key. A failed lookup passes its ErrorContext on through
    ''' SetError.
    ''' </summary>
    Public Async Function ReportDisciplineCommentLookupItemAsync(ReportDisciplineComment As Guid) As Task(Of ServerLKModelReplyContext(Of LKReportDisciplineCommentModel))
        Dim rc As New ServerLKModelReplyContext(Of LKReportDisciplineCommentModel)

        ' Gives the same name that LookupSQL selects from, which is why the qualified column in
        ' the predicate resolves.
        Dim table As String = If(UseMasterDatabase, "tblReportDisciplineCommentMaster", "tblReportDisciplineComment")
        Dim lcR As ServerLKModelListReplyContext(Of LKReportDisciplineCommentModel) = Await ReportDisciplineCommentLookupAsync(String.Format("{0}.ReportDisciplineComment = '{1}'", table, ReportDisciplineComment))
        If lcR.Success Then rc.Model = lcR.ModelList.FirstOrDefault Else rc.SetError(lcR.ErrorContext, "")
        Return rc
    End Function

    ''' <summary>
    ''' Returns every non-deleted row whose ReportComment equals the given GUID. Rows with a NULL
    ''' ReportComment never match.
    ''' </summary>
    Public Async Function ReportDisciplineCommentLookupByReportCommentAsync(ReportComment As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportDisciplineCommentModel))

        Dim table As String = If(UseMasterDatabase, "tblReportDisciplineCommentMaster", "tblReportDisciplineComment")
        Return Await ReportDisciplineCommentLookupAsync(String.Format("{0}.ReportComment = '{1}'", table, ReportComment))
    End Function

    ''' <summary>
    ''' Returns every non-deleted row under the given ReportDiscipline, in the lookup's sort order.
    ''' </summary>
    Public Async Function ReportDisciplineCommentLookupByReportDisciplineAsync(ReportDiscipline As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportDisciplineCommentModel))

        Dim table As String = If(UseMasterDatabase, "tblReportDisciplineCommentMaster", "tblReportDisciplineComment")
        Return Await ReportDisciplineCommentLookupAsync(String.Format("{0}.ReportDiscipline = '{1}'", table, ReportDiscipline))
    End Function

#End Region

#Region "Model Functions"

    ''' <summary>
    ''' With the defaults the query string is "IncludeArchive=False&amp;Offset=0&amp;Take=10000",
    ''' because a VB Boolean is rendered as True or False.
    ''' </summary>
    Public Async Function GetReportDisciplineCommentModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ReportDisciplineCommentModel))
        Dim Params As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of ReportDisciplineCommentModel)("ReportDisciplineComment/GetReportDisciplineCommentModelList", Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Uses the bare entity name as the endpoint, with the key passed as
    ''' ReportDisciplineComment=&lt;guid&gt;.
    ''' </summary>
    Public Async Function GetReportDisciplineCommentModelAsync(ReportDisciplineComment As Guid) As Task(Of ServerModelReplyContext(Of ReportDisciplineCommentModel))
        Dim Params As String = $"ReportDisciplineComment={ReportDisciplineComment}"
        Return Await GetModelAsync(Of ReportDisciplineCommentModel)("ReportDisciplineComment", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetReportDisciplineCommentModelListByReportCommentAsync(ReportComment As Guid) As Task(Of ServerModelListReplyContext(Of ReportDisciplineCommentModel))
        Dim Params As String = $"ReportComment={ReportComment}"
        Return Await GetModelListAsync(Of ReportDisciplineCommentModel)("ReportDisciplineComment/GetReportDisciplineCommentModelListByReportComment", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetReportDisciplineCommentModelListByReportDisciplineAsync(ReportDiscipline As Guid) As Task(Of ServerModelListReplyContext(Of ReportDisciplineCommentModel))
        Dim Params As String = $"ReportDiscipline={ReportDiscipline}"
        Return Await GetModelListAsync(Of ReportDisciplineCommentModel)("ReportDisciplineComment/GetReportDisciplineCommentModelListByReportDiscipline", Params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after the server reports success, so a failed update keeps the
    ''' model's tracked changes.
    ''' </summary>
    Public Async Function UpdateReportDisciplineCommentModelAsync(ReportDisciplineCommentModel As ReportDisciplineCommentModel) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext = Await UpdateModelAsync(Of ReportDisciplineCommentModel)("ReportDisciplineComment", ReportDisciplineCommentModel).ConfigureAwait(False)
        If rc.Success Then ReportDisciplineCommentModel.AcceptAllChanges()
        Return rc
    End Function

    Public Async Function UpdateReportDisciplineCommentModelListAsync(ReportDisciplineCommentModels As List(Of ReportDisciplineCommentModel)) As Task(Of ServerReplyContext)
        If ReportDisciplineCommentModels.Count > 0 Then
            ' Only models that were added, modified or marked deleted are sent. If none are, an
            ' empty list still goes to UpdateModelListAsync.
            Dim ModifiedReportDisciplineCommentModels = (From m In ReportDisciplineCommentModels Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim rc As ServerReplyContext = Await UpdateModelListAsync(Of ReportDisciplineCommentModel)("ReportDisciplineComment", ModifiedReportDisciplineCommentModels)
            If rc.Success Then
                ' Change tracking is reset only on the models that were sent, and only after the
                ' whole list call succeeds.
                For Each mdl In ModifiedReportDisciplineCommentModels
                    mdl.AcceptAllChanges()
                Next
            End If
            Return rc
        End If
        ' An empty input list makes no server call and returns a newly created reply.
        Return New ServerReplyContext
    End Function

#End Region

End Class
