' Keeps a local SQLite copy of export definitions and passes remote reads and writes of the same
' models to the base proxy's generic service calls. Every local method picks tblExport, or
' tblExportMaster when UseMasterDatabase is set, so the same flag must be in force for table
' validation, syncing and lookups. ValidateLocalTable is the step that makes the table exist at
' the current version; the sync methods then upsert or remove rows inside one SQLite transaction,
' and the lookup methods read back rows not flagged RecordDeleted through LookupSQL and
' ReadLookup. The RecordInSync flag decides whether a write is stamped as matching the server or
' as a pending local change, and whether a delete removes the row or only flags it.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataHelpers
Imports Tortenix.Xperios.Core.DataEnums
Partial Public Class ExportProxy


    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Leaves APIKey, UseMasterDatabase and UseUnauthorisedAPIService as the base constructor sets
    ''' them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The parameterless base constructor still runs implicitly before these assignments.
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload below, so the
    ''' chosen overload changes which service mode is used.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Sets no APIKey, so the key stays whatever the base class holds.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at version 2, False when it had to be
    ''' created or rebuilt, and Success False with the error context when any step fails. For
    ''' example, a stored version of 1 with the table present drops and recreates it and returns
    ''' False, while version 2 with no table skips the drop, creates it and also returns False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim lrc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim sTable As String = "tblExport"
        If UseMasterDatabase Then
            sTable &= "Master"
        End If
        Using DB As New DatabaseConnection
            ' Raising this number makes the next call drop and recreate every existing local table
            ' of this kind, discarding the rows it held.
            Dim iCurrentVersion As Integer = 2
            Dim oVersion = LocalDatabase.GetLocalObjectVersionNo(sTable, DB.Connection)
            If Not oVersion.Success Then
                ' A failed version lookup is passed back with ReplyObject False, before the table
                ' check runs.
                lrc = oVersion.AsServerObjectReplyContext(Of Boolean)(False)
                Return lrc
            End If
            Dim oTableCheck As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(sTable, DB.Connection)
            If Not oTableCheck.Success Then
                Return oTableCheck
            End If
            ' A rebuild happens on either a version mismatch or a missing table; only when both
            ' checks pass is the table left alone.
            If oVersion.ReplyObject <> iCurrentVersion OrElse Not oTableCheck.ReplyObject Then
                'drop the table if is exists
                If oTableCheck.ReplyObject Then
                    ' The drop runs only when the table exists, because SQLite raises an error
                    ' when dropping a table that is not there.
                    Dim rc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & sTable, DB.Connection)
                    If Not rc.Success Then
                        'return the error
                        lrc.Success = False
                        lrc.ErrorContext = rc.ErrorContext
                        Return lrc
                    End If
                End If
                'create the table
                Dim lCreate As List(Of String) = ExportModel.GetCreateSQLite(Me.UseMasterDatabase)
                ' Statements run in list order with no transaction around them, so a failure stops
                ' at that statement and leaves the earlier ones applied.
                For Each sQ In lCreate
                    Dim crc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sQ, DB.Connection)
                    If Not crc.Success Then
                        lrc.Success = False
                        lrc.ErrorContext = crc.ErrorContext
                        Return lrc
                    End If
                Next
                ' False marks that a rebuild happened while Success stays True, which lets callers
                ' tell a fresh table from an existing one.
                lrc.ReplyObject = False
            End If
        End Using
        Return lrc
    End Function
    ''' <summary>
    ''' Used to create a Export Lookup Object from a SQLiteDataReader
    ''' <example>Read a SQLiteDataReader 
    '''<code>
    ''' Dim lrc As New ServerModelListReplyContext(Of LKExportModel)
    ''' Dim SQL As String = ExportProxy.LookupSQL() & " order By ExportDsc"
    ''' Using DB As New DatabaseConnection
    '''         Using cm As New SqliteCommand(SQL, DB.Connection)
    '''             cm.CommandType = System.Data.CommandType.Text
    '''             Using sdr As SqliteDataReader = cm.ExecuteReader
    '''                 While sdr.Read
    '''                     mList.Add(ExportProxy.ReadLookup(sdr))
    '''                 End While
    '''             End Using
    '''         End Using
    '''     End Using
    ''' </code>
    ''' </example>
    ''' </summary>
    ''' <param name="sdr">An Open SQLiteDataReader reading a row from tblExport</param>
    ''' <returns>An LKExportModel object populated with the values from the reader</returns>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKExportModel
        ' Columns are read by name, so the order of columns returned by Select * does not matter.
        ' IDs are stored as text and parsed back with Guid.Parse, which throws on text that is not
        ' a GUID, and CType on a DBNull column throws, so every column read here must hold a value
        ' in the row.
        Dim m As New LKExportModel
        m.ExportID = Guid.Parse(CType(sdr.Item("ExportID"), String))
        m.ExportDsc = CType(sdr.Item("ExportDsc"), String)
        m.QueryID = Guid.Parse(CType(sdr.Item("QueryID"), String))
        m.ExportType = CType(sdr.Item("ExportType"), Integer)
        m.ExportDefinition = CType(sdr.Item("ExportDefinition"), String)
        m.ExportFileName = CType(sdr.Item("ExportFileName"), String)
        m.Archive = CType(sdr.Item("Archive"), Boolean)
        Return m
    End Function
    ''' <summary>
    ''' Returns the SQL to find all LKExportModel records in the table
    ''' </summary>
    ''' <returns>A String that is the SQL</returns>
    ''' <remarks>This routine will not normally need modification. However, if additional
    ''' tables are joined to the query, alias is used for a column name or additional
    ''' criteria in the WHR is needed then modification to the routine will be needed.</remarks>
    ''' 
    Public Function LookupSQL() As String
        ' Returns the bare select with no where or order clause; ExportLookupAsync appends the
        ' RecordDeleted filter, any predicate and the sort order.
        Dim sTable As String = "tblExport"
        If UseMasterDatabase Then
            sTable &= "Master"
        End If
        Return "Select * from " & sTable
    End Function

    ''' <summary>
    ''' Reports True to the base proxy's hook for this table; what the base does with it is decided
    ''' there.
    ''' </summary>
    Protected Overrides Function IsSharedTable() As Boolean
        Return True
    End Function

    Public Async Function UpdateExportToSyncAsync(RecordInSync As Boolean, ExportModel As ExportModel) As Task(Of ServerReplyContext)

        ' Wrapping the single model in a list reuses the same upsert logic and the same single
        ' transaction.
        Return Await UpdateExportListToSyncAsync(RecordInSync, New List(Of ExportModel) From {ExportModel})

    End Function


    ''' <summary>
    ''' Upserts each model by ExportID: it checks whether the row exists, then runs either the
    ''' update or the insert. Given three models where only the second already exists, it inserts,
    ''' updates, then inserts, and commits once. Any failure returns before Commit, and disposing
    ''' the uncommitted transaction rolls back every write made in this call.
    ''' </summary>
    Public Async Function UpdateExportListToSyncAsync(RecordInSync As Boolean, ExportModels As List(Of ExportModel)) As Task(Of ServerReplyContext)

        Dim ReplyContext As New ServerReplyContext

        'add the table based on the lookup type
        Dim sTable As String = "tblExport"

        If UseMasterDatabase Then
            sTable &= "Master"
        End If

        Using db As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, which takes
            ' its lock on the first read or write instead of at the start.
            Using tr As SqliteTransaction = db.Connection.BeginTransaction(True)
                Try

                    'check if the record exits
                    Dim exists As New SqliteCommand("Select [ExportID] from " & sTable & " where ExportID = @ExportID", db.Connection, tr)
                    ' The three commands are built once and reused for every model; only their
                    ' parameters are cleared and refilled in each pass.
                    exists.CommandType = System.Data.CommandType.Text


                    ''construct the update command
                    Dim update As New SqliteCommand("Update " & sTable & " Set [ExportID] = @ExportID,[ExportDsc] = @ExportDsc,[QueryID] = @QueryID,[ExportType] = @ExportType,[ExportDefinition] = @ExportDefinition,[ExportFileName] = @ExportFileName,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" &
                                                    " Where  [ExportID]= @ExportID", db.Connection, tr)
                    ' RecordDeleted is not in this column list, so updating a row that was flagged
                    ' deleted leaves the flag as it was.
                    update.CommandType = System.Data.CommandType.Text

                    ''construct the INSERT command
                    Dim insert As New SqliteCommand("Insert into " & sTable & "([ExportID],[ExportDsc],[QueryID],[ExportType],[ExportDefinition],[ExportFileName],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExportID,@ExportDsc,@QueryID,@ExportType,@ExportDefinition,@ExportFileName,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", db.Connection, tr)
                    ' New rows always start with RecordDeleted 0, so they appear in lookups
                    ' straight away.
                    insert.CommandType = System.Data.CommandType.Text


                    For Each ExportModel In ExportModels

                        ' Reset for each model, since the reader loop below only ever sets it to
                        ' True.
                        Dim recordFound As Boolean = False

                        exists.Parameters.Clear()
                        ' The ID is bound as its default GUID text, the same form written by the
                        ' insert, so the text comparison finds the row.
                        exists.Parameters.AddWithValue("@ExportID", ExportModel.ExportID.ToString)

                        Try
                            ' Any returned row is enough to choose the update; the loop just
                            ' drains the reader so it closes before the next command runs on the
                            ' connection.
                            Using sdr As SqliteDataReader = Await exists.ExecuteReaderAsync
                                While sdr.Read
                                    recordFound = True
                                End While
                            End Using
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(exists)
                            Return ReplyContext
                        End Try


                        If recordFound Then

                            'update the record
                            'clear the parameters
                            update.Parameters.Clear()

                            Try


                                update.Parameters.AddWithValue("@ExportID", ExportModel.ExportID.ToString)
                                update.Parameters.AddWithValue("@ExportDsc", ExportModel.ExportDsc)
                                update.Parameters.AddWithValue("@QueryID", ExportModel.QueryID.ToString)
                                update.Parameters.AddWithValue("@ExportType", ExportModel.ExportType)
                                update.Parameters.AddWithValue("@ExportDefinition", ExportModel.ExportDefinition)
                                update.Parameters.AddWithValue("@ExportFileName", ExportModel.ExportFileName)
                                update.Parameters.AddWithValue("@Archive", ExportModel.Archive)
                                ' An in-sync write clears ModifiedDateTime and stamps
                                ' LastSyncDateTime with now, marking the row as matching the
                                ' server. Otherwise ModifiedDateTime gets now, marking a pending
                                ' local change, and the model's own LastSyncDateTime is kept.
                                ' Times are local and formatted yyyy-MM-dd HH:mm:ss.fff, so twenty
                                ' past nine in the evening with 3.2 seconds is written as
                                ' 21:20:03.200 after the date, and text order matches time order.
                                If RecordInSync Then
                                    update.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    update.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ExportModel.LastSyncDateTime))
                                End If

                                ' A throw here is caught below and returns before Commit, so the
                                ' whole batch is rolled back.
                                Await update.ExecuteNonQueryAsync

                            Catch ex As Exception
                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(update)
                                Return ReplyContext

                            End Try

                            ' End update record
                        Else

                            ' insert a new record
                            Try

                                'clear the parameters
                                insert.Parameters.Clear()

                                insert.Parameters.AddWithValue("@ExportID", ExportModel.ExportID.ToString)
                                insert.Parameters.AddWithValue("@ExportDsc", ExportModel.ExportDsc)
                                insert.Parameters.AddWithValue("@QueryID", ExportModel.QueryID.ToString)
                                insert.Parameters.AddWithValue("@ExportType", ExportModel.ExportType)
                                insert.Parameters.AddWithValue("@ExportDefinition", ExportModel.ExportDefinition)
                                insert.Parameters.AddWithValue("@ExportFileName", ExportModel.ExportFileName)
                                insert.Parameters.AddWithValue("@Archive", ExportModel.Archive)
                                ' Applies the same timestamp rules as the update branch, so a row
                                ' is stamped the same way whether it was new or already present.
                                If RecordInSync Then
                                    insert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    insert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ExportModel.LastSyncDateTime))

                                End If

                                Await insert.ExecuteNonQueryAsync


                            Catch ex As Exception

                                ReplyContext.Success = False
                                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insert)

                                Return ReplyContext

                            End Try

                        End If

                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-command handlers and adds the connection
                    ' string, rather than a command dump, as extra information.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
                    Return ReplyContext
                End Try
                ' Reached only when every model in the list was written without a caught error.
                tr.Commit()
            End Using
        End Using
        Return ReplyContext
    End Function
    ''' <summary>
    ''' Removes the specified Export object from the database
    ''' </summary>
    ''' <param name="ExportID">The ExportID of the Export</param>
    ''' <returns>A ServerReplyContext to indicate if the record was successfully removed from the database</returns>
    Public Async Function DeleteExportToSyncAsync(RecordInSync As Boolean, ExportID As Guid) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext


        Dim sTable As String = "tblExport"


        If UseMasterDatabase Then
            sTable &= "Master"
        End If

        Using DB As New DatabaseConnection
            Using tr As SqliteTransaction = DB.Connection.BeginTransaction(True)


                ' The branch choice is the only difference between the two paths; both bind the ID
                ' as GUID text and share the same error handling.
                If RecordInSync Then
                    Using cmDelete As New SqliteCommand("Delete from " & sTable & " where [ExportID] = @ExportID", DB.Connection, tr)

                        cmDelete.CommandType = CommandType.Text
                        Try
                            cmDelete.Parameters.AddWithValue("@ExportID", ExportID.ToString)
                            Await cmDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDelete)

                        End Try

                    End Using
                Else


                    ' This is an update, not a delete, so later syncing can still find the row
                    ' through its RecordDeleted flag.
                    Using cmDelete As New SqliteCommand("Update " & sTable & " Set RecordDeleted = 1 where [ExportID] = @ExportID", DB.Connection, tr)

                        cmDelete.CommandType = CommandType.Text
                        Try
                            cmDelete.Parameters.AddWithValue("@ExportID", ExportID.ToString)
                            Await cmDelete.ExecuteNonQueryAsync
                        Catch ex As Exception

                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDelete)

                        End Try

                    End Using

                End If

                tr.Commit()
            End Using
        End Using
        Return ReplyContext
    End Function
    ''' <summary>
    ''' Applies the same hard-or-soft delete rule as DeleteExportToSyncAsync, but to many IDs in one
    ''' statement inside one transaction.
    ''' </summary>
    Public Async Function DeleteExportListToSyncAsync(RecordInSync As Boolean, syncExportIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext


        Dim sTable As String = "tblExport"


        If UseMasterDatabase Then
            sTable &= "Master"
        End If

        Dim inClause As String = ""
        ' Builds a quoted, comma-separated list; two GUIDs become 'first','second'. Guid.ToString
        ' gives the same 36-character text the upsert stores, so the IN match compares like with
        ' like.
        For Each syncExportGuid As Guid In syncExportIDGuids
            If inClause <> "" Then inClause &= ","
            inClause &= "'" & syncExportGuid.ToString & "'"
        Next
        Using DB As New DatabaseConnection
            Using tr As SqliteTransaction = DB.Connection.BeginTransaction(True)


                If RecordInSync Then
                    ' Every listed ID is removed by this single statement, so the IDs are not
                    ' handled one at a time as in the single-ID method.
                    Using cmDelete As New SqliteCommand("Delete from " & sTable & " where [ExportID] In (" & inClause & ")", DB.Connection, tr)

                        cmDelete.CommandType = CommandType.Text
                        Try
                            Await cmDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDelete)

                        End Try

                    End Using
                Else


                    ' Flags every listed row RecordDeleted = 1 in one statement and leaves the
                    ' other columns as they are.
                    Using cmDelete As New SqliteCommand("Update " & sTable & " Set RecordDeleted = 1 where [ExportID] In (" & inClause & ")", DB.Connection, tr)

                        cmDelete.CommandType = CommandType.Text
                        Try

                            Await cmDelete.ExecuteNonQueryAsync

                        Catch ex As Exception

                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDelete)

                        End Try

                    End Using

                End If

                tr.Commit()
            End Using
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Returns rows not flagged deleted, optionally narrowed by a raw SQL predicate. The predicate
    ''' is wrapped in parentheses, so an OR inside it cannot escape the RecordDeleted filter. With a
    ''' QueryID predicate on the plain table the SQL becomes: Select * from tblExport where
    ''' (tblExport.QueryID = '...') and tblExport.RecordDeleted = 0 order by tblExport.ExportDsc.
    ''' </summary>
    Public Async Function ExportLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKExportModel))
        Dim lrc As New ServerLKModelListReplyContext(Of LKExportModel)
        Dim mList As New List(Of LKExportModel)

        Dim sTable As String = "tblExport"


        If UseMasterDatabase Then
            sTable &= "Master"
        End If
        Dim SQL As String
        SQL = ""
        ' A sort order from the base class takes priority; only an empty one falls back to
        ' ordering by description.
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & sTable & ".ExportDsc"

        SQL = LookupSQL()
        If Predicate = "" Then
            ' Column names are qualified with the table name, so predicates passed in by callers
            ' are expected to use the same table prefix.
            SQL = SQL & " where " & sTable & ".RecordDeleted = 0 " & SortOrder
        Else
            SQL = SQL & " where (" & Predicate & ") and " & sTable & ".RecordDeleted = 0 " & SortOrder
        End If
        Using db As New DatabaseConnection
            ' This is a read only, so no transaction is opened.
            Using cm As New SqliteCommand(SQL, db.Connection)

                Try
                    cm.CommandType = System.Data.CommandType.Text
                    Using sdr As SqliteDataReader = Await cm.ExecuteReaderAsync
                        While sdr.Read
                            mList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is set only after every row has been read; on a failure it keeps
                    ' whatever the reply context starts with.
                    lrc.ModelList = mList
                Catch ex As Exception
                    lrc.Success = False
                    lrc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lrc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cm)
                End Try

            End Using
        End Using

        Return lrc
    End Function
    ''' <summary>
    ''' Reuses the list lookup with an ID predicate, so it applies the same RecordDeleted filter and
    ''' the same ReadLookup mapping.
    ''' </summary>
    Public Async Function ExportLookupItemAsync(ExportID As Guid) As Task(Of ServerLKModelReplyContext(Of LKExportModel))
        Dim lrc As New ServerLKModelReplyContext(Of LKExportModel)

        'add the table based on the lookup type
        Dim sTable As String = If(Me.UseMasterDatabase, "tblExportMaster", "tblExport")


        'call the lookup with the desired predicate
        Dim lrcLookup As ServerLKModelListReplyContext(Of LKExportModel) = Await ExportLookupAsync(String.Format(sTable & ".ExportID = '{0}'", ExportID))

        If lrcLookup.Success Then
            ' A missing or soft-deleted ID leaves Model as Nothing while Success stays True, so
            ' callers must check Model as well as Success.
            lrc.Model = lrcLookup.ModelList.FirstOrDefault


        Else
            ' Passes the inner error context through and adds an empty message of its own.
            lrc.SetError(lrcLookup.ErrorContext, "")
        End If


        Return lrc
    End Function
    ''' <summary>
    ''' Returns every non-deleted export for the query, sorted the same way as the general lookup.
    ''' </summary>
    Public Async Function ExportLookupByQueryIDAsync(QueryID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExportModel))
        'add the table based on the lookup type
        Dim sTable As String = If(Me.UseMasterDatabase, "tblExportMaster", "tblExport")
        'call the lookup with the desired predicate
        Return Await ExportLookupAsync(String.Format("{0}.QueryID = '{1}'", sTable, QueryID))
    End Function
    ''' <summary>
    ''' Builds a query string for the remote service; the defaults give
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000, because Boolean.ToString writes False and
    ''' not 0. Offset and Take page through the results.
    ''' </summary>
    Public Async Function GetExportModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ExportModel))
        'assemble the predicate
        Dim predicates As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of ExportModel)("Export/GetExportModelList", predicates).ConfigureAwait(False)

    End Function
    Public Async Function GetExportModelAsync(ExportID As Guid) As Task(Of ServerModelReplyContext(Of ExportModel))
        ' The GUID is formatted with its default hyphenated text.
        Dim predicates As String = String.Format("ExportID={0}", ExportID)
        Return Await GetModelAsync(Of ExportModel)("Export", predicates).ConfigureAwait(False)
    End Function
    Public Async Function GetExportModelListByQueryIDAsync(QueryID As Guid) As Task(Of ServerModelListReplyContext(Of ExportModel))
        Dim predicates As String = String.Format("QueryID={0}", QueryID)
        ' Uses the QueryID-specific remote route rather than the general list route.
        Return Await GetModelListAsync(Of ExportModel)("Export/GetExportModelListByQueryID", predicates).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Marks the model unchanged only when the service reports success, so a failed save keeps its
    ''' change state and can be sent again.
    ''' </summary>
    Public Async Function UpdateExportModelAsync(ExportModel As ExportModel) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext = Await UpdateModelAsync(Of ExportModel)("Export", ExportModel).ConfigureAwait(False)
        If rc.Success Then
            'the update was successful, change modified objects to unmodified
            ExportModel.AcceptAllChanges()
        End If
        Return rc
    End Function
    ''' <summary>
    ''' Sends only the models that are added, modified or deleted, and after success marks just
    ''' those as unchanged. An empty input list returns a fresh reply without any service call. A
    ''' non-empty list with no changes still calls the service, passing an empty list.
    ''' </summary>
    Public Async Function UpdateExportModelListAsync(ExportModels As List(Of ExportModel)) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext
        If ExportModels.Count > 0 Then
            Dim lChanges As List(Of ExportModel) = (From m In ExportModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
            rc = Await UpdateModelListAsync(Of ExportModel)("Export", lChanges).ConfigureAwait(False)
            'the update was successful, change modified objects to unmodified
            If rc.Success Then
                For Each m In lChanges
                    m.AcceptAllChanges()
                Next
            End If
        Else
            rc = New ServerReplyContext
        End If
        Return rc

    End Function

    Public Async Function GetExportToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ExportModel))
        ' Passes the paging, customer, owner and split-mode arguments straight to the base sync
        ' fetch under the Export resource name.
        Return Await GetToSyncAsync(Of ExportModel)("Export", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

End Class
