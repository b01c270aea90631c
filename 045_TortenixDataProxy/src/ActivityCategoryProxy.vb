' Keeps a local SQLite table of activity categories in step with a server, and serves lookups from
' that table. Server reads and writes go through the inherited GetListAsync, GetAsync, UpdateAsync
' and GetToSyncAsync helpers, each given the "ActivityCategory" route. Local work uses
' tblActivityCategory, or tblActivityCategoryMaster when the master flag is set. Every local
' method first calls ValidateLocalTable, which builds or rebuilds the table and caches the name so
' later calls skip the checks. Synced rows are upserted, deleted rows are either removed or
' flagged RecordDeleted, and lookups leave out flagged rows. Failures come back inside reply
' contexts rather than being thrown.
Imports Tortenix.Core
Imports Tortenix.Core.Utility
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
''' <summary>
''' The base class supplies LocalDatabase, APIKey and the generic server helpers that every method
''' here relies on.
''' </summary>
Public Class ActivityCategoryProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Leaves all setup to the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' VB calls the parameterless MyBase.New implicitly before this body runs, so base setup still
    ''' happens before APIKey is stored.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Success False carries the error from whichever step failed. Success True with ReplyObject
    ''' False means the table was just created or rebuilt and is empty, which callers such as
    ''' GetActivityCategoryToSyncAsync pass on to the server helper.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        'Returns 
        'True = The table exists in the Database.
        'False = The Table had to be created in the database.

        'Local Varaibles.
        Dim replyContext As New ServerObjectReplyContext(Of Boolean)
        ' This is the default for the cached and up-to-date paths; only a create or rebuild turns
        ' it to False.
        replyContext.ReplyObject = True


        'Step 1.  Check that the object validation has not already been completed.

        Dim TableName As String = "tblActivityCategory"
        ' The suffixed name is used three ways: as the cache key, as the table in SQL, and as the
        ' key in tblSyncTables. Plain and master tables are therefore validated and versioned
        ' separately.
        If UseMasterDatabase Then TableName &= "Master"
        ' The cache lives on LocalDatabase, so each table is checked at most once per
        ' LocalDatabase instance. A version change after that point is not seen until a new
        ' instance is created.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            Return replyContext
        End If

        'Step 2.  Get the current table version.  Delete the table if it doesn't match and/or create the table.
        Dim TableRevision As Integer = 1

        Dim TableVersionReplyContext As ServerObjectReplyContext(Of Integer)
        ' The result is compared with TableRevision below. The code treats -1 as meaning
        ' tblSyncTables has no row for this table yet.
        TableVersionReplyContext = LocalDatabase.GetLocalObjectVersionNo(TableName)
        If TableVersionReplyContext.Success = False Then
            ' Turns the integer reply into a Boolean reply that keeps the error and has
            ' ReplyObject False.
            replyContext = TableVersionReplyContext.asServerObjectReplyContext(False)
            Return replyContext
        End If

        Dim TableExistsReplyContext As ServerObjectReplyContext(Of Boolean)
        TableExistsReplyContext = LocalDatabase.TableExists(TableName)
        If TableExistsReplyContext.Success = False Then
            Return TableExistsReplyContext
        End If

        ' Rebuild cases: a stored version of 0 with the table present means drop and create;
        ' version 1 with no table means create only; version 1 with the table present skips this
        ' whole block.
        If TableVersionReplyContext.ReplyObject <> TableRevision OrElse TableExistsReplyContext.ReplyObject = False Then
            If TableExistsReplyContext.ReplyObject Then
                Dim DropTableReplyContext As ServerReplyContext

                ' Dropping discards every local row, including rows with local changes not yet
                ' sent, so raising TableRevision wipes pending edits.
                DropTableReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                If DropTableReplyContext.Success = False Then
                    replyContext.Success = False
                    replyContext.ErrorContext = DropTableReplyContext.ErrorContext
                    Return replyContext
                End If

            End If

            'Create the tables.
            Dim sb As New System.Text.StringBuilder
            ' ActivityCategory holds the Guid as text and is the key that every select, update and
            ' delete below matches on. RecordDeleted is the soft-delete flag. ModifiedDateTime and
            ' LastSyncDateTime are stored as "yyyy-MM-dd HH:mm" strings by the sync methods.
            sb.AppendLine("CREATE TABLE " & TableName & "(")
            sb.AppendLine("  [ActivityCategory] [text]  Not NULL Primary Key, ")
            sb.AppendLine("  [ActivityCategoryDsc] [nvarchar]  Not NULL, ")
            sb.AppendLine("  [Archive] [bit]  Not NULL, ")
            sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

            Dim CreateTableReplyContext As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If CreateTableReplyContext.Success = False Then
                replyContext.Success = False
                replyContext.ErrorContext = CreateTableReplyContext.ErrorContext
                Return replyContext
            End If

            ' With no tracking row, one is inserted; otherwise the existing row is updated. Both
            ' paths write the literal 1, so these literals must change together with
            ' TableRevision.
            If TableVersionReplyContext.ReplyObject = -1 Then
                CreateTableReplyContext = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
                If CreateTableReplyContext.Success = False Then
                    replyContext.Success = False
                    replyContext.ErrorContext = CreateTableReplyContext.ErrorContext
                    Return replyContext
                End If
            Else
                CreateTableReplyContext = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
                If CreateTableReplyContext.Success = False Then
                    replyContext.Success = False
                    replyContext.ErrorContext = CreateTableReplyContext.ErrorContext
                    Return replyContext
                End If
            End If

            ' Reached only after every step succeeded, so False reliably means a fresh empty
            ' table.
            replyContext.ReplyObject = False
        End If

        ' The name is added only on success; each failure path returns earlier, so the next call
        ' tries again.
        LocalDatabase.ValidatedObjectList.Add(TableName & "")

        Return replyContext

    End Function

    ''' <summary>
    ''' Maps one row from a LookupSQL query and reads only the key, the description and Archive.
    ''' Guid.Parse throws FormatException if a key is not Guid text, and callers catch that as a
    ''' query error.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKActivityCategoryModel
        Dim m As New LKActivityCategoryModel With {
            .ActivityCategory = Guid.Parse(sdr("ActivityCategory")),
            .ActivityCategoryDsc = sdr("ActivityCategoryDsc"),
            .Archive = sdr("Archive")
        }

        Return m
    End Function

    ''' <summary>
    ''' Returns an unfiltered select; callers append their own where and order clauses, e.g. "Select
    ''' * from tblActivityCategoryMaster" when the flag is set.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblActivityCategory"
        If UseMasterDatabase Then TableName &= "Master"
        Return "Select * from " & TableName & ""
    End Function

    ''' <summary>
    ''' Paging and the archive filter are applied by the server, not locally.
    ''' </summary>
    Public Async Function GetActivityCategoryListAsync(IncludeArchive As Boolean,
                                                       Offset As Integer,
                                                       Take As Integer,
                                                       Optional UseMaster As Boolean = False) _
                                                       As Task(Of ServerModelListReplyContext(Of ActivityCategoryModel))
        Dim Result As ServerModelListReplyContext(Of ActivityCategoryModel)


        ' Booleans format as "True"/"False", so arguments (True, 0, 50) give
        ' "IncludeArchive=True&Offset=0&Take=50".
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}",
                                             IncludeArchive, Offset, Take)
        Result = Await GetListAsync(Of ActivityCategoryModel) _
                                ("ActivityCategory/GetActivityCategoryListAsync", Params, UseMaster) _
                                .ConfigureAwait(False)
        Return Result
    End Function

    Public Async Function GetActivityCategoryAsync(ActivityCategory As Guid,
                                                   Optional UseMaster As Boolean = False) _
                                                   As Task(Of ServerModelReplyContext(Of ActivityCategoryModel))
        Dim Result As ServerModelReplyContext(Of ActivityCategoryModel)

        ' The Guid uses its default hyphenated 36-character form, the same form stored in the
        ' local key column.
        Dim Params As String = String.Format("ActivityCategory={0}", ActivityCategory)
        Result = Await GetAsync(Of ActivityCategoryModel) _
                                ("ActivityCategory", Params, UseMaster) _
                                .ConfigureAwait(False)
        Return Result
    End Function

    ''' <summary>
    ''' Sends the model to the server without touching the local table.
    ''' </summary>
    Public Async Function UpdateActivityCategoryAsync(ActivityCategoryModel As ActivityCategoryModel,
                                                      Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Result As ServerReplyContext
        Result = Await UpdateAsync(Of ActivityCategoryModel) _
            ("ActivityCategory", ActivityCategoryModel, UseMaster) _
            .ConfigureAwait(False)

        ' Changes are accepted only on success, so after a failed call the model still holds its
        ' pending edits and can be resent.
        If Result.Success Then ActivityCategoryModel.AcceptAllChanges()


        Return Result
    End Function

#Region "Sync Route Calls"

    ''' <summary>
    ''' Validating first makes sure the local table exists before rows are fetched for it. The
    ''' validation flag, True if the table already existed and False if it was just created, is
    ''' passed straight to GetToSyncAsync.
    ''' </summary>
    Public Async Function GetActivityCategoryToSyncAsync(LastSyncDateTime As Date,
                                                       Offset As Integer,
                                                       Take As Integer,
                                                       Optional UseMasterDatabase As Boolean = False) _
                                                       As Task(Of ServerLKModelListReplyContext(Of syncActivityCategoryModel))
        Dim Result As ServerLKModelListReplyContext(Of syncActivityCategoryModel)


        Dim validateTableReplyContext As ServerObjectReplyContext(Of Boolean)

        validateTableReplyContext = ValidateLocalTable(UseMasterDatabase)
        If validateTableReplyContext.Success Then

            Result = Await GetToSyncAsync(Of syncActivityCategoryModel) _
                                    ("ActivityCategory", validateTableReplyContext.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase) _
                                    .ConfigureAwait(False)

        Else
            Dim replyContext As New ServerLKModelListReplyContext(Of syncActivityCategoryModel)
            ' On validation failure the server is never called; the validation error is copied
            ' into an empty list reply.
            replyContext.SetError(validateTableReplyContext.ErrorContext, "")
            Return replyContext
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Wraps a single model in a one-item list so that it follows the same upsert path as a batch.
    ''' </summary>
    Public Async Function UpdateActivityCategoryToSyncAsync(RecordInSync As Boolean,
                                                           syncActivityCategoryModel As syncActivityCategoryModel,
                                                           Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim replyContext As ServerReplyContext
        replyContext = Await UpdateActivityCategoryListToSyncAsync(RecordInSync, New List(Of syncActivityCategoryModel) From {syncActivityCategoryModel}, UseMasterDatabase)
        Return replyContext

    End Function

    ''' <summary>
    ''' Upserts each model into the local table: a select on the key decides between update and
    ''' insert. RecordInSync chooses whether the row is stamped as synced or as locally modified.
    ''' </summary>
    Public Async Function UpdateActivityCategoryListToSyncAsync(RecordInSync As Boolean,
                                                           syncActivityCategoryModels As List(Of syncActivityCategoryModel),
                                                           Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim validateTableReplyContext As ServerObjectReplyContext(Of Boolean)

        validateTableReplyContext = ValidateLocalTable(UseMasterDatabase)
        If validateTableReplyContext.Success = False Then
            Return validateTableReplyContext.ToServerReplyContext
        End If

        Dim TableName As String = "tblActivityCategory"
        If UseMasterDatabase Then TableName &= "Master"

        ' The three commands are built once and reused for every item. Their parameters are
        ' cleared before each use so that values from the previous item do not carry over.
        Dim SelectCmd As New SqliteCommand("Select [ActivityCategory] from " & TableName & " where ActivityCategory = @ActivityCategory", LocalDatabase.LocalDatabaseConnection)
        SelectCmd.CommandType = Data.CommandType.Text
        Dim UpdateCmd As New SqliteCommand("Update " & TableName &
                                            " Set [ActivityCategory] = @ActivityCategory," &
                                                "[ActivityCategoryDsc] = @ActivityCategoryDsc," &
                                                "[Archive] = @Archive," &
                                                "[ModifiedDateTime] = @ModifiedDateTime, " &
                                                "[LastSyncDateTime] = @LastSyncDateTime " &
                                             " Where  [ActivityCategory]= @ActivityCategory", LocalDatabase.LocalDatabaseConnection)
        UpdateCmd.CommandType = Data.CommandType.Text
        Dim InsertCmd As New SqliteCommand("Insert into " & TableName & "([ActivityCategory],[ActivityCategoryDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) " &
                                           "values (@ActivityCategory,@ActivityCategoryDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCmd.CommandType = Data.CommandType.Text

        Dim replyContext As New ServerReplyContext

        Try

            For Each syncActivityCategoryModel In syncActivityCategoryModels

                Dim ExistsInClientDb As Boolean = False

                ' In a new database no row can exist yet, so the select is skipped and every item
                ' is inserted.
                If LocalDatabase.IsNewDatabase Then

                    ExistsInClientDb = False

                Else

                    SelectCmd.Parameters.Clear()
                    SelectCmd.Parameters.AddWithValue("@ActivityCategory", syncActivityCategoryModel.ActivityCategory.ToString)
                    Try
                        ' Any returned row marks the item as present; because the key is the
                        ' primary key, at most one row can match.
                        Using ocSDR As SqliteDataReader = Await SelectCmd.ExecuteReaderAsync()
                            Do While ocSDR.Read
                                ExistsInClientDb = True
                            Loop
                        End Using
                    Catch ex As Exception
                        replyContext.Success = False
                        replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCmd)
                        Return replyContext
                    End Try

                End If

                If ExistsInClientDb Then

                    UpdateCmd.Parameters.Clear()
                    Try
                        UpdateCmd.Parameters.AddWithValue("@ActivityCategory", syncActivityCategoryModel.ActivityCategory.ToString)
                        UpdateCmd.Parameters.AddWithValue("@ActivityCategoryDsc", syncActivityCategoryModel.ActivityCategoryDsc)
                        UpdateCmd.Parameters.AddWithValue("@Archive", syncActivityCategoryModel.Archive)
                        ' In sync: ModifiedDateTime becomes null and LastSyncDateTime becomes now.
                        ' Not in sync: ModifiedDateTime becomes now and the model's
                        ' LastSyncDateTime is kept. Both use local time at minute precision with
                        ' the seconds dropped.
                        If RecordInSync Then
                            UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                            UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncActivityCategoryModel.LastSyncDateTime))
                        End If

                        ' RecordDeleted is not in the update, so a row flagged as deleted stays
                        ' flagged even when fresh data arrives for it.
                        Await UpdateCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        replyContext.Success = False
                        replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
                        Return replyContext
                    End Try

                Else

                    Try
                        ' Every new row is written with RecordDeleted 0, so it shows up in lookups
                        ' straight away.
                        InsertCmd.Parameters.Clear()
                        InsertCmd.Parameters.AddWithValue("@ActivityCategory", syncActivityCategoryModel.ActivityCategory.ToString)
                        InsertCmd.Parameters.AddWithValue("@ActivityCategoryDsc", syncActivityCategoryModel.ActivityCategoryDsc)
                        InsertCmd.Parameters.AddWithValue("@Archive", syncActivityCategoryModel.Archive)
                        If RecordInSync Then
                            InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                            InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncActivityCategoryModel.LastSyncDateTime))
                        End If

                        Await InsertCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        replyContext.Success = False
                        replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
                        ' Exit For stops the remaining items and carries the error to the final
                        ' Return. Rows written before the failure stay written, because no
                        ' transaction wraps the loop.
                        Exit For
                    End Try

                End If

            Next

        Catch ex As Exception
            ' Catches failures outside the inner handlers, such as enumerating a Nothing list, and
            ' records the connection's details as extra information.
            replyContext.Success = False
            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            replyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Finally also runs on the early Returns inside the loop, so all three commands are
            ' disposed on every path.
            SelectCmd.Dispose()
            UpdateCmd.Dispose()
            InsertCmd.Dispose()
        End Try

        Return replyContext

    End Function

    ''' <summary>
    ''' In sync, the row is physically deleted. Otherwise it is only flagged RecordDeleted = 1,
    ''' which hides it from lookups while it waits for a later sync. An unknown key affects zero
    ''' rows and still counts as success.
    ''' </summary>
    Public Async Function DeleteActivityCategoryToSyncAsync(RecordInSync As Boolean,
                                       ActivityCategory As Guid,
                                       Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim validateTableReplyContext As ServerObjectReplyContext(Of Boolean)
        validateTableReplyContext = ValidateLocalTable(UseMasterDatabase)

        If validateTableReplyContext.Success = False Then
            Return validateTableReplyContext.ToServerReplyContext
        End If


        Dim TableName As String = "tblActivityCategory"
        If UseMasterDatabase Then TableName &= "Master"

        Dim replyContext As New ServerReplyContext

        If RecordInSync Then

            ' Using disposes the command; errors are recorded in replyContext rather than
            ' rethrown.
            Dim cmd As New SqliteCommand("Delete from " & TableName & " where [ActivityCategory] = @ActivityCategory", LocalDatabase.LocalDatabaseConnection)

            Using cmd
                cmd.CommandType = Data.CommandType.Text

                Try

                    cmd.Parameters.AddWithValue("@ActivityCategory", ActivityCategory.ToString)
                    Await cmd.ExecuteNonQueryAsync()

                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try


            End Using

        Else

            ' The same key match as the hard delete, but it sets the flag and keeps the row.
            Dim cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityCategory] = @ActivityCategory", LocalDatabase.LocalDatabaseConnection)

            Using cmd
                cmd.CommandType = Data.CommandType.Text

                Try

                    cmd.Parameters.AddWithValue("@ActivityCategory", ActivityCategory.ToString)
                    Await cmd.ExecuteNonQueryAsync()

                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try

            End Using



        End If

        Return replyContext

    End Function

    ''' <summary>
    ''' Batch form of the single delete. It builds one IN list instead of running a command per
    ''' Guid.
    ''' </summary>
    Public Async Function DeleteActivityCategoryListToSyncAsync(RecordInSync As Boolean,
                                       syncActivityCategoryGuids As List(Of Guid),
                                       Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim validateTableReplyContext As ServerObjectReplyContext(Of Boolean)
        validateTableReplyContext = ValidateLocalTable(UseMasterDatabase)

        If validateTableReplyContext.Success = False Then
            Return validateTableReplyContext.ToServerReplyContext
        End If


        Dim TableName As String = "tblActivityCategory"
        If UseMasterDatabase Then TableName &= "Master"

        ' Builds the comma-separated quoted list, e.g. two Guids give 'guid1','guid2'. Guid text
        ' contains only hex digits and hyphens, so the values go straight into the SQL as
        ' literals.
        Dim ActivityCategorylist As String = ""
        For Each syncActivityCategoryGuid In syncActivityCategoryGuids
            If ActivityCategorylist <> "" Then ActivityCategorylist &= ","
            ActivityCategorylist &= "'" & syncActivityCategoryGuid.ToString & "'"
        Next

        Dim replyContext As New ServerReplyContext

        ' A single statement covers every listed key, so a batch either affects all matching rows
        ' or reports one error.
        If RecordInSync Then

            Dim cmd As New SqliteCommand("Delete from " & TableName & " where [ActivityCategory] In (" & ActivityCategorylist & ")",
                                         LocalDatabase.LocalDatabaseConnection)

            Using cmd
                cmd.CommandType = Data.CommandType.Text
                Try

                    Await cmd.ExecuteNonQueryAsync()

                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using

        Else

            Dim cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityCategory] In (" & ActivityCategorylist & ")",
                                         LocalDatabase.LocalDatabaseConnection)

            Using cmd
                cmd.CommandType = Data.CommandType.Text
                Try

                    Await cmd.ExecuteNonQueryAsync()

                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using

        End If

        Return replyContext

    End Function

    ''' <summary>
    ''' Returns the local rows that are not flagged as deleted, optionally narrowed by Predicate,
    ''' which is inserted verbatim inside parentheses and must be valid SQL over this table's
    ''' columns.
    ''' </summary>
    Public Async Function ActivityCategoryLookupAsync(Optional Predicate As String = "",
                                                      Optional UseMasterDatabase As Boolean = False) _
                                               As Task(Of ServerLKModelListReplyContext(Of LKActivityCategoryModel))

        Dim LKModelList As New ServerLKModelListReplyContext(Of LKActivityCategoryModel)

        Dim validateTableReplyContext As ServerObjectReplyContext(Of Boolean)
        validateTableReplyContext = ValidateLocalTable(UseMasterDatabase)

        Dim TableName As String = "tblActivityCategory"
        If UseMasterDatabase Then TableName &= "Master"

        If validateTableReplyContext.Success Then
            Dim strSQL As String = ""
            ' A non-empty result from GetLookupListSortOrder is appended verbatim, so it must
            ' include the "order by" keywords itself.
            Dim OrderBy As String = GetLookupListSortOrder()
            If OrderBy = "" Then
                OrderBy = "order by " & TableName & ".ActivityCategoryDsc"
            End If
            strSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                ' With no predicate and the plain table this gives "Select * from
                ' tblActivityCategory where tblActivityCategory.RecordDeleted = 0 order by
                ' tblActivityCategory.ActivityCategoryDsc".
                strSQL &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
            Else
                strSQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
            End If
            Dim Cmd As New SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
            Using Cmd
                Try
                    Cmd.CommandType = System.Data.CommandType.Text
                    Using ocSDR As SqliteDataReader = Await Cmd.ExecuteReaderAsync()
                        Do While ocSDR.Read
                            LKModelList.ModelList.Add(ReadLookup(ocSDR))
                        Loop
                    End Using
                    ' An empty table yields a successful reply with an empty ModelList.
                    Return LKModelList
                Catch ex As Exception
                    LKModelList.Success = False
                    LKModelList.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    LKModelList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                    Return LKModelList
                End Try
            End Using
        Else
            ' On validation failure no query runs, and the validation error is returned.
            LKModelList.Success = False
            LKModelList.ErrorContext = validateTableReplyContext.ErrorContext
            Return LKModelList
        End If

    End Function

    ''' <summary>
    ''' Fetches one row that is not flagged as deleted, by key. When nothing matches, the reply is
    ''' still successful but Model keeps its default value, so callers must check Model as well as
    ''' Success.
    ''' </summary>
    Public Async Function ActivityCategoryLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) _
                           As Task(Of ServerLKModelReplyContext(Of LKActivityCategoryModel))

        Dim validateTableReplyContext As ServerObjectReplyContext(Of Boolean)
        validateTableReplyContext = ValidateLocalTable(UseMasterDatabase)

        If validateTableReplyContext.Success = False Then
            Return New ServerLKModelReplyContext(Of LKActivityCategoryModel) With {.Success = False, .ErrorContext = validateTableReplyContext.ErrorContext}
        End If

        Dim TableName As String = "tblActivityCategory"
        If UseMasterDatabase Then TableName &= "Master"


        Dim LKModelReplyContext As New ServerLKModelReplyContext(Of LKActivityCategoryModel)
        ' The Guid is formatted into the key filter as a quoted literal; RecordDeleted=0 keeps
        ' soft-deleted rows out even when their key matches.
        Dim Cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) &
            " where ActivityCategory = '{0}' and " & TableName & ".RecordDeleted=0 ",
            ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Using Cmd
            Try
                Cmd.CommandType = System.Data.CommandType.Text
                Using ocSDR As SqliteDataReader = Await Cmd.ExecuteReaderAsync()
                    ' The primary key allows at most one match, so the loop assigns Model at most
                    ' once.
                    Do While ocSDR.Read
                        LKModelReplyContext.Model = ReadLookup(ocSDR)
                    Loop
                End Using
                Return LKModelReplyContext
            Catch ex As Exception
                LKModelReplyContext.Success = False
                LKModelReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                LKModelReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                Return LKModelReplyContext
            End Try
        End Using

    End Function

#End Region

End Class
