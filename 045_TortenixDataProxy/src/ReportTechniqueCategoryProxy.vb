' Keeps a local SQLite copy of report technique categories in step with a server and reads it back
' as lookup lists. A table check runs first in every local operation: it creates or rebuilds the
' table when the stored schema version differs and records the result in tblSyncTables. The sync
' methods then upsert, hard-delete or soft-delete rows, stamping sync times according to whether
' the change already matches the server. The lookup methods read only rows not flagged as deleted.
' Server reads and updates are passed to the inherited list, get, update and to-sync helpers under
' the "ReportTechniqueCategory" route.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Each method that uses the local database picks between tblReportTechniqueCategory and
''' tblReportTechniqueCategoryMaster with its UseMaster flag, so the two tables are validated and
''' filled separately.
''' </summary>
Public Class ReportTechniqueCategoryProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Sets APIKey after the implicit parameterless base constructor has run.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Local Table CRUD"
    ''' <summary>
    ''' Reply is True when the table was already valid (or already checked by an earlier call) and
    ''' False when this call created or rebuilt it; Success is False if any check or statement
    ''' fails.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim ReplyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim strTableName As String = "tblReportTechniqueCategory"
        If (UseMasterDatabase) Then strTableName = strTableName & "Master"

        ' LocalDatabase.ValidatedObjectList stores table names, so once a name is in it, later
        ' calls skip the version lookup and DDL entirely.
        If (LocalDatabase.ValidatedObjectList.Contains(strTableName) = False) Then

            ' The number written to tblSyncTables below is a literal 1, not this variable, so
            ' raising SchemaVersion alone would leave the stored version behind and rebuild the
            ' table on every unskipped validation.
            Dim SchemaVersion = 1
            ' The version lookup's result is read below as -1 when tblSyncTables has no row for
            ' this table name.
            Dim LVRC = LocalDatabase.GetLocalObjectVersionNo(strTableName)
            If LVRC.Success = False Then
                ReplyContext = LVRC.asServerObjectReplyContext(False)
                Return ReplyContext
            End If

            Dim TERC = LocalDatabase.TableExists(strTableName)
            If TERC.Success = False Then
                Return TERC
            End If

            ' Rebuilds when the stored version differs or the table is missing; for example,
            ' stored version 0 with an existing table leads to drop, create, an update of
            ' VersionNo to 1, and a False reply.
            If (LVRC.ReplyObject <> SchemaVersion OrElse TERC.ReplyObject = False) Then
                If TERC.ReplyObject = True Then
                    ' Dropping discards every locally stored row, since the new table starts
                    ' empty.
                    Dim DTRC = LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName & "")
                    If DTRC.Success = False Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = DTRC.ErrorContext
                        Return ReplyContext
                    End If
                End If

                Dim SqlBuilder As New System.Text.StringBuilder
                SqlBuilder.AppendLine("CREATE TABLE " & strTableName & "(")
                ' The key is stored as text, which is why every command binds the Guid through
                ' ToString and ReadLookup parses it back with Guid.Parse.
                SqlBuilder.AppendLine("  [ReportTechniqueCategory] [text]  Not NULL Primary Key, ")
                SqlBuilder.AppendLine("  [CategoryDsc] [nvarchar]  Not NULL, ")
                SqlBuilder.AppendLine("  [Archive] [bit]  Not NULL, ")
                ' RecordDeleted carries the soft-delete flag that every lookup filters on; the
                ' insert below always writes 0 into it.
                SqlBuilder.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                SqlBuilder.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                SqlBuilder.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CTRC = LocalDatabase.ExecuteLocalSQL(SqlBuilder.ToString)
                If CTRC.Success = False Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = CTRC.ErrorContext
                    Return ReplyContext
                End If

                ' -1 means tblSyncTables had no row for this name, so one must be inserted; any
                ' other stored value means the existing row is updated.
                If (LVRC.ReplyObject = -1) Then
                    'No version Number so table did not exist before, create a new row
                    CTRC = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" + strTableName + "',1)")
                    If CTRC.Success = False Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = CTRC.ErrorContext
                        Return ReplyContext
                    End If
                Else
                    'Version Number previously existed but was out of date, update the row
                    CTRC = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" + strTableName + "'")
                    If CTRC.Success = False Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = CTRC.ErrorContext
                        Return ReplyContext
                    End If
                End If
                ' Set only on the create path, so callers can tell a freshly built, empty table
                ' from one that already held data.
                ReplyContext.ReplyObject = False
            End If

            ' Reached after success on both paths, so a table that was already valid and one just
            ' rebuilt are both skipped by later calls.
            LocalDatabase.ValidatedObjectList.Add(strTableName & "")

        End If

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model; Guid.Parse throws if the stored key is not a
    ''' valid GUID string, and the callers' Try blocks turn that into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKReportTechniqueCategoryModel
        Dim nItem As New LKReportTechniqueCategoryModel
        nItem.ReportTechniqueCategory = Guid.Parse(sdr("ReportTechniqueCategory"))
        nItem.CategoryDsc = sdr("CategoryDsc")
        nItem.Archive = sdr("Archive")
        Return nItem
    End Function

    ''' <summary>
    ''' Returns the bare select with no clause, so the lookup methods can append their own where and
    ''' order by text.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim strTableName As String = "tblReportTechniqueCategory"
        If (UseMasterDatabase) Then strTableName = strTableName & "Master"
        Return "Select * from " + strTableName + ""
    End Function


#End Region

#Region "Server Access Core"

#Region "ReportTechniqueCategory Items"

    Public Async Function GetReportTechniqueCategoryListAsync(
                                       ByVal IncludeArchive As Boolean,
                                       ByVal Offset As Integer,
                                       ByVal Take As Integer,
                                       Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportTechniqueCategoryModel))

        ' Booleans and integers are interpolated with their default ToString, giving for example
        ' "IncludeArchive=True&Offset=0&Take=50".
        Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of ReportTechniqueCategoryModel)("ReportTechniqueCategory/GetReportTechniqueCategoryListAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetReportTechniqueCategoryAsync(
                                       ByVal ReportTechniqueCategory As Guid,
                                       Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ReportTechniqueCategoryModel))

        ' The Guid is interpolated in its default hyphenated form.
        Dim Parameters As String = $"ReportTechniqueCategory={ReportTechniqueCategory}"
        Return Await GetAsync(Of ReportTechniqueCategoryModel)("ReportTechniqueCategory", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateReportTechniqueCategoryAsync(ByVal ReportTechniqueCategoryModel As ReportTechniqueCategoryModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext = Await UpdateAsync(Of ReportTechniqueCategoryModel)("ReportTechniqueCategory", ReportTechniqueCategoryModel, UseMaster).ConfigureAwait(False)
        ' AcceptAllChanges runs only after a successful server update, so a failed update leaves
        ' the model as it was passed in.
        If (ReplyContext.Success = True) Then
            ReportTechniqueCategoryModel.AcceptAllChanges()
        End If
        Return ReplyContext
    End Function

#End Region

#End Region

#Region "Update To Sync Tables"

    Public Async Function GetReportTechniqueCategoryToSyncAsync(
                                       ByVal LastSyncDateTime As DateTime,
                                       ByVal Offset As Integer,
                                       ByVal Take As Integer,
                                       Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncReportTechniqueCategoryModel))

        ' Validation runs first so a missing or outdated local table is built before syncing, and
        ' its True/False result is passed on to GetToSyncAsync.
        Dim ValidateRC = ValidateLocalTable(UseMasterDatabase)
        If ValidateRC.Success = False Then
            ' A new list reply is built here because the validation reply carries a different
            ' generic type; only its error context is copied across.
            Dim ReplyContext As New ServerLKModelListReplyContext(Of syncReportTechniqueCategoryModel)
            ReplyContext.SetError(ValidateRC.ErrorContext, "")
            Return ReplyContext
        End If

        Return Await GetToSyncAsync(Of syncReportTechniqueCategoryModel)("ReportTechniqueCategory", ValidateRC.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)

    End Function
    Public Async Function UpdateReportTechniqueCategoryToSyncAsync(
                                    ByVal RecordInSync As Boolean,
                                    ByVal syncReportTechniqueCategoryModel As syncReportTechniqueCategoryModel,
                                    Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        ' Wraps the single model in a one-item list so single and batch updates share one code
        ' path and the same timestamp rules.
        Return Await UpdateReportTechniqueCategoryListToSyncAsync(RecordInSync, New List(Of syncReportTechniqueCategoryModel) From {syncReportTechniqueCategoryModel}, UseMasterDatabase)

    End Function

    ''' <summary>
    ''' Upserts each model into the local table. RecordInSync True means the row now matches the
    ''' server: ModifiedDateTime is cleared and LastSyncDateTime is set to now. False marks a local
    ''' change: ModifiedDateTime is set to now and the model's own LastSyncDateTime is kept.
    ''' </summary>
    Public Async Function UpdateReportTechniqueCategoryListToSyncAsync(
                                    ByVal RecordInSync As Boolean,
                                    ByVal syncReportTechniqueCategoryModels As List(Of syncReportTechniqueCategoryModel),
                                    Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim ValidateRC = ValidateLocalTable(UseMasterDatabase)
        If ValidateRC.Success = False Then
            Return ValidateRC.ToServerReplyContext
        End If

        Dim strTableName As String = "tblReportTechniqueCategory"
        If (UseMasterDatabase) Then strTableName = strTableName & "Master"

        ' The three commands are built once and reused for every item, with their parameters
        ' cleared before each use.
        Dim SelectCommand = New Microsoft.Data.Sqlite.SqliteCommand(
                    "Select [ReportTechniqueCategory] from " & strTableName & " where ReportTechniqueCategory = @ReportTechniqueCategory",
                     LocalDatabase.LocalDatabaseConnection)
        SelectCommand.CommandType = CommandType.Text

        Dim UpdateCommand = New Microsoft.Data.Sqlite.SqliteCommand(
                    "Update " & strTableName & " Set " &
                    "[ReportTechniqueCategory] = @ReportTechniqueCategory," &
                    "[CategoryDsc] = @CategoryDsc," &
                    "[Archive] = @Archive," &
                    "[ModifiedDateTime] = @ModifiedDateTime, " &
                    "[LastSyncDateTime] = @LastSyncDateTime " &
                    "Where  [ReportTechniqueCategory]= @ReportTechniqueCategory",
                     LocalDatabase.LocalDatabaseConnection)
        UpdateCommand.CommandType = CommandType.Text

        ' RecordDeleted is written as 0 only on insert; the update statement leaves the column as
        ' it is, so an existing soft-deleted row stays flagged after an update.
        Dim InsertCommand = New Microsoft.Data.Sqlite.SqliteCommand(
                    "Insert into " & strTableName & "(" &
                    "[ReportTechniqueCategory]," &
                    "[CategoryDsc]," &
                    "[Archive]," &
                    "[ModifiedDateTime]," &
                    "[LastSyncDateTime]," &
                    "[RecordDeleted]) " &
                    "values " &
                    "(@ReportTechniqueCategory,@CategoryDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)",
                     LocalDatabase.LocalDatabaseConnection)
        InsertCommand.CommandType = CommandType.Text

        Dim ReplyContext As New ServerReplyContext

        ' Any failure returns at once; this method opens no transaction, so rows written for
        ' earlier items in the list are not rolled back here.
        Try

            For Each nItem In syncReportTechniqueCategoryModels

                Dim DataExists As Boolean = False

                ' On a new database no rows can exist yet, so the existence query is skipped and
                ' every item is inserted.
                If LocalDatabase.IsNewDatabase Then
                    DataExists = False
                Else
                    SelectCommand.Parameters.Clear()
                    SelectCommand.Parameters.AddWithValue("@ReportTechniqueCategory", nItem.ReportTechniqueCategory.ToString)

                    Try
                        Using DR = Await SelectCommand.ExecuteReaderAsync
                            ' The reader is drained fully; any returned row, at most one because
                            ' the key is a primary key, marks the item as existing.
                            While Await DR.ReadAsync = True
                                DataExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ' Each failure reports the exception, the method name and a printout of
                        ' the failing command in the reply instead of throwing.
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCommand)
                        Return ReplyContext
                    End Try
                End If

                If DataExists Then

                    UpdateCommand.Parameters.Clear()

                    Try

                        ' The key is bound as its string form so it matches the text values stored
                        ' by earlier inserts.
                        UpdateCommand.Parameters.AddWithValue("@ReportTechniqueCategory", nItem.ReportTechniqueCategory.ToString)
                        UpdateCommand.Parameters.AddWithValue("@CategoryDsc", nItem.CategoryDsc)
                        UpdateCommand.Parameters.AddWithValue("@Archive", nItem.Archive)
                        If RecordInSync = True Then
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Timestamps are local time formatted as text to the minute, so
                            ' seconds are dropped and two writes within one minute carry the same
                            ' value.
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        Else
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            ' Keeps the sync time the caller supplied so the row still records
                            ' when it last matched the server while its local change is pending.
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{nItem.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If

                        Await UpdateCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        Return ReplyContext
                    End Try

                Else

                    InsertCommand.Parameters.Clear()

                    Try

                        InsertCommand.Parameters.AddWithValue("@ReportTechniqueCategory", nItem.ReportTechniqueCategory.ToString)
                        InsertCommand.Parameters.AddWithValue("@CategoryDsc", nItem.CategoryDsc)
                        InsertCommand.Parameters.AddWithValue("@Archive", nItem.Archive)
                        If RecordInSync = True Then
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        Else
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{nItem.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If

                        Await InsertCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                        Return ReplyContext
                    End Try

                End If
            Next

        Catch ex As Exception
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit, including the early Returns inside the loop, so the three
            ' commands are always disposed.
            SelectCommand.Dispose()
            UpdateCommand.Dispose()
            InsertCommand.Dispose()
        End Try

        Return ReplyContext

    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False only sets RecordDeleted to 1, which hides
    ''' the row from both lookup methods while keeping it in the table. A key with no matching row
    ''' changes nothing and is not reported as an error.
    ''' </summary>
    Public Async Function DeleteReportTechniqueCategoryToSyncAsync(
                                    ByVal RecordInSync As Boolean,
                                    ByVal ReportTechniqueCategory As Guid,
                                    Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim ValidateRC = ValidateLocalTable(UseMasterDatabase)
        If ValidateRC.Success = False Then
            Return ValidateRC.ToServerReplyContext
        End If

        Dim strTableName As String = "tblReportTechniqueCategory"
        If (UseMasterDatabase) Then strTableName = strTableName & "Master"

        Dim ReplyContext As New ServerReplyContext

        ' Both branches record execution errors in the reply and fall through to the single Return
        ' below.
        If RecordInSync Then

            Using DeleteCommand = New Microsoft.Data.Sqlite.SqliteCommand(
                                "Delete from " & strTableName & " where [ReportTechniqueCategory] = @ReportTechniqueCategory",
                                 LocalDatabase.LocalDatabaseConnection)

                DeleteCommand.CommandType = CommandType.Text

                Try
                    DeleteCommand.Parameters.AddWithValue("@ReportTechniqueCategory", ReportTechniqueCategory.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try

            End Using

        Else

            Using DeleteCommand = New Microsoft.Data.Sqlite.SqliteCommand(
                                "Update " & strTableName & " Set RecordDeleted = 1 where [ReportTechniqueCategory] = @ReportTechniqueCategory",
                                 LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = CommandType.Text

                Try
                    DeleteCommand.Parameters.AddWithValue("@ReportTechniqueCategory", ReportTechniqueCategory.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using

        End If

        Return ReplyContext

    End Function

    ''' <summary>
    ''' Same hard- or soft-delete choice as the single delete, applied to many keys at once with one
    ''' IN statement.
    ''' </summary>
    Public Async Function DeleteReportTechniqueCategoryListToSyncAsync(
                                    ByVal RecordInSync As Boolean,
                                    ByVal syncReportTechniqueCategoryGuids As List(Of Guid),
                                    Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim ValidateRC = ValidateLocalTable(UseMasterDatabase)
        If ValidateRC.Success = False Then
            Return ValidateRC.ToServerReplyContext
        End If

        Dim strTableName As String = "tblReportTechniqueCategory"
        If (UseMasterDatabase) Then strTableName = strTableName & "Master"

        Dim GuidList As String = ""
        Dim GuidParameters As New List(Of String)

        ' Builds one numbered placeholder per key, so three Guids give the text "@ID0,@ID1,@ID2"
        ' with each value bound below rather than spliced into the SQL.
        For Each nItem In syncReportTechniqueCategoryGuids
            If (GuidList <> "") Then GuidList = GuidList & ","
            ' GuidParameters.Count is read before Add, so each placeholder index equals the
            ' position of its value in GuidParameters.
            GuidList = GuidList & "@ID" & GuidParameters.Count
            GuidParameters.Add(nItem.ToString)
        Next

        Dim ReplyContext As New ServerReplyContext

        If RecordInSync Then

            Using DeleteCommand = New Microsoft.Data.Sqlite.SqliteCommand(
                                "Delete from " & strTableName & " where [ReportTechniqueCategory] In (" & GuidList & ")",
                                 LocalDatabase.LocalDatabaseConnection)

                DeleteCommand.CommandType = CommandType.Text
                ' The binding loop uses the same indexes as the placeholder loop, so "@ID" & i
                ' always matches its value.
                For i = 0 To GuidParameters.Count - 1
                    DeleteCommand.Parameters.AddWithValue("@ID" & i, GuidParameters(i))
                Next

                Try
                    Await DeleteCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try

            End Using

        Else

            ' Soft delete: the rows stay in the table but are excluded by the RecordDeleted = 0
            ' filter in the lookups.
            Using DeleteCommand = New Microsoft.Data.Sqlite.SqliteCommand(
                                "Update " & strTableName & " Set RecordDeleted = 1 where [ReportTechniqueCategory] In (" & GuidList & ")",
                                 LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = CommandType.Text
                For i = 0 To GuidParameters.Count - 1
                    DeleteCommand.Parameters.AddWithValue("@ID" & i, GuidParameters(i))
                Next

                Try
                    Await DeleteCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using

        End If

        Return ReplyContext

    End Function
#End Region

#Region "Lookup Tables"

    ''' <summary>
    ''' Returns every row not soft-deleted, optionally narrowed by a caller-supplied SQL predicate.
    ''' Sorting comes from GetLookupListSortOrder, and a blank result from it falls back to
    ''' CategoryDsc.
    ''' </summary>
    Public Async Function ReportTechniqueCategoryLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKReportTechniqueCategoryModel))

        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKReportTechniqueCategoryModel)

        Dim ValidateRC = ValidateLocalTable(UseMasterDatabase)
        Dim strTableName As String = "tblReportTechniqueCategory"
        If (UseMasterDatabase) Then strTableName = strTableName & "Master"

        If ValidateRC.Success Then
            Dim strSQL As String = ""
            Dim strSort As String = GetLookupListSortOrder()
            ' A sort order returned by GetLookupListSortOrder is appended as it is, so it must
            ' carry its own "order by" keyword, as this fallback does.
            If (strSort = "") Then strSort = "order by " + strTableName + ".CategoryDsc"

            strSQL = LookupSQL(UseMasterDatabase)

            If (Predicate = "") Then
                strSQL = strSQL & " where " + strTableName + ".RecordDeleted = 0 " & strSort
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot escape the
                ' deleted filter; for example "Archive = 0 or Archive = 1" becomes "where (Archive
                ' = 0 or Archive = 1) and tblReportTechniqueCategory.RecordDeleted = 0 order by
                ' ...".
                strSQL = strSQL & " where (" & Predicate & ") and " + strTableName + ".RecordDeleted = 0 " & strSort
            End If

            Using Command = New Microsoft.Data.Sqlite.SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)

                Try
                    Command.CommandType = CommandType.Text

                    Using DR = Await Command.ExecuteReaderAsync
                        ' Rows are added in query order, so the list keeps the sort chosen above;
                        ' an empty table or no matches gives an empty list with no error.
                        While DR.Read = True
                            ReplyContext.ModelList.Add(ReadLookup(DR))
                        End While
                    End Using

                    Return ReplyContext

                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                    Return ReplyContext
                End Try
            End Using
        Else
            ' Validation failures are returned with their error context and no query is run.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ValidateRC.ErrorContext
            Return ReplyContext
        End If

    End Function

    ''' <summary>
    ''' Fetches one lookup item by key, ignoring soft-deleted rows.
    ''' </summary>
    Public Async Function ReportTechniqueCategoryLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKReportTechniqueCategoryModel))

        Dim ValidateRC = ValidateLocalTable(UseMasterDatabase)
        If ValidateRC.Success Then
            Dim strTableName As String = "tblReportTechniqueCategory"
            If (UseMasterDatabase) Then strTableName = strTableName & "Master"
            Dim ReplyContext As New ServerLKModelReplyContext(Of LKReportTechniqueCategoryModel)

            Using Command = New Microsoft.Data.Sqlite.SqliteCommand(LookupSQL(UseMasterDatabase) & " where ReportTechniqueCategory = @ReportTechniqueCategory and " + strTableName + ".RecordDeleted=0 ", LocalDatabase.LocalDatabaseConnection)
                Try
                    Command.CommandType = CommandType.Text
                    Command.Parameters.AddWithValue("@ReportTechniqueCategory", ID.ToString)

                    Using DR = Await Command.ExecuteReaderAsync
                        ' The key is a primary key, so at most one row matches; when none does,
                        ' Model is never assigned and the reply still carries no error.
                        While DR.Read = True
                            ReplyContext.Model = ReadLookup(DR)
                        End While
                    End Using

                    Return ReplyContext

                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                    Return ReplyContext
                End Try

            End Using


        Else
            ' Validation failures become an error reply with no model.
            Return New ServerLKModelReplyContext(Of LKReportTechniqueCategoryModel) With {.Success = False, .ErrorContext = ValidateRC.ErrorContext}
        End If

    End Function

#End Region

End Class
