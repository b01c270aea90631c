' Keeps a local SQLite copy of vision observation categories in step with a server and answers
' category lookups from that copy. Server reads and writes go through inherited request helpers
' with query-string style arguments. The sync and lookup methods work on a local table that
' ValidateLocalTable creates or rebuilds, and each method that runs SQL against that table calls
' it first. A UseMaster flag switches every local operation to a parallel table whose name ends in
' "Master". Sync writes upsert rows by key and either delete rows outright or flag them as
' deleted, and the lookup readers skip flagged rows.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json

''' <summary>
''' Holds no fields of its own; every method rebuilds its table name and SQL commands on each call,
''' so instances carry only what the base proxy keeps.
''' </summary>
Public Class VisionObservationCategoryProxy
    Inherits TortenixBaseProxy


    Sub New()

    End Sub

    ''' <summary>
    ''' Stores the key on the inherited APIKey member; the parameterless constructor leaves it
    ''' unset.
    ''' </summary>
    Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Returns True when the local table was already current and False when it had to be created or
    ''' rebuilt, which leaves it empty; callers treat a failed reply as a reason not to touch the
    ''' table at all.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim Reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim VisionObservationCategoryTableName As String = "tblVisionObservationCategory"
        ' Every method in this class derives the name the same way, e.g.
        ' "tblVisionObservationCategory" becomes "tblVisionObservationCategoryMaster", so main and
        ' master copies are checked and cached separately.
        If UseMasterDatabase = True Then VisionObservationCategoryTableName = VisionObservationCategoryTableName & "Master"

        ' ValidatedObjectList acts as a per-name cache, so the version and existence checks run
        ' once per table name for as long as that list lives.
        If Not LocalDatabase.ValidatedObjectList.Contains(VisionObservationCategoryTableName) Then
            Dim VersionNo As Integer = 1
            ' The version is read before the existence check, and its value later decides whether
            ' the bookkeeping row in tblSyncTables is inserted or updated.
            Dim LocalTableVersion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(VisionObservationCategoryTableName)
            If Not LocalTableVersion.Success Then
                Reply = LocalTableVersion.asServerObjectReplyContext(Of Boolean)(False)
                Return Reply
            End If
            Dim LocalTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(VisionObservationCategoryTableName)
            If Not LocalTableExists.Success Then Return LocalTableExists

            ' A rebuild happens when the stored version is not 1 or the table is missing; for
            ' example a stored 0 with an existing table drops and recreates it, and a missing
            ' table is created whatever the stored number.
            If LocalTableVersion.ReplyObject <> VersionNo OrElse Not LocalTableExists.ReplyObject Then
                ' Drop is only issued for an existing table, because a plain DROP TABLE on a
                ' missing table fails in SQLite and would abort the rebuild.
                If LocalTableExists.ReplyObject Then
                    Dim DropTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & VisionObservationCategoryTableName & "")
                    If Not DropTable.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = DropTable.ErrorContext
                        Return Reply
                    End If
                End If

                Dim VisionObservationCategoryTableSQL As New System.Text.StringBuilder
                ' Guid keys and the section reference are stored as text, which is why readers
                ' parse them back with Guid.Parse and writers pass ToString values; SQLite accepts
                ' the declared nvarchar, tinyint and bit types through type affinity.
                VisionObservationCategoryTableSQL.AppendLine("CREATE TABLE " & VisionObservationCategoryTableName & "(")
                VisionObservationCategoryTableSQL.AppendLine("  [VisionObservationCategory] [text]  Not NULL Primary Key, ")
                VisionObservationCategoryTableSQL.AppendLine("  [VisionObservationCategoryDsc] [nvarchar]  Not NULL, ")
                VisionObservationCategoryTableSQL.AppendLine("  [VisionObservationCategoryNo] [tinyint]  Not NULL, ")
                VisionObservationCategoryTableSQL.AppendLine("  [CategoryExplanation] [nvarchar]  Not NULL, ")
                VisionObservationCategoryTableSQL.AppendLine("  [NoOfQuestions] [tinyint]  Not NULL, ")
                VisionObservationCategoryTableSQL.AppendLine("  [VisionObservationSection] [text]  Not NULL, ")
                VisionObservationCategoryTableSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                VisionObservationCategoryTableSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                VisionObservationCategoryTableSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                VisionObservationCategoryTableSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim CreateTable = LocalDatabase.ExecuteLocalSQL(VisionObservationCategoryTableSQL.ToString)
                If Not CreateTable.Success Then
                    Reply.Success = False
                    Reply.ErrorContext = CreateTable.ErrorContext
                    Return Reply
                End If

                VisionObservationCategoryTableSQL = New System.Text.StringBuilder
                ' The index name is prefixed with the table name because SQLite index names are
                ' unique per database, so the main and Master tables need distinct index names;
                ' the index serves the section lookups further down.
                VisionObservationCategoryTableSQL.AppendLine("CREATE INDEX " & VisionObservationCategoryTableName & "_VisionObservationSection On " & VisionObservationCategoryTableName & " (VisionObservationSection)")
                CreateTable = LocalDatabase.ExecuteLocalSQL(VisionObservationCategoryTableSQL.ToString)
                If Not CreateTable.Success Then
                    Reply.Success = False
                    Reply.ErrorContext = CreateTable.ErrorContext
                    Return Reply
                End If

                ' A stored version of -1 is treated as having no row in tblSyncTables yet, so one
                ' is inserted; any other value means a row exists and only its version is updated.
                If LocalTableVersion.ReplyObject = -1 Then
                    CreateTable = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & VisionObservationCategoryTableName & "',1)")
                    If Not CreateTable.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = CreateTable.ErrorContext
                        Return Reply
                    End If
                Else
                    CreateTable = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & VisionObservationCategoryTableName & "'")
                    If Not CreateTable.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = CreateTable.ErrorContext
                        Return Reply
                    End If
                End If
                ' Signals to callers such as GetVisionObservationCategoryToSyncAsync that the
                ' table was rebuilt and holds no rows.
                Reply.ReplyObject = False
            End If
            ' Added after a rebuild as well, so later calls see the name as validated and return
            ' True without checking again.
            LocalDatabase.ValidatedObjectList.Add(VisionObservationCategoryTableName & "")
        End If

        Return Reply
    End Function

    ''' <summary>
    ''' Shared so any caller holding a reader over this table can map a row; it reads columns by
    ''' name and does not read RecordDeleted or the two date columns, so it relies on the select
    ''' returning at least the mapped columns.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKVisionObservationCategoryModel
        Dim M As New LKVisionObservationCategoryModel With _
            {.VisionObservationCategory = Guid.Parse(sdr("VisionObservationCategory")),
            .VisionObservationCategoryDsc = sdr("VisionObservationCategoryDsc"),
            .VisionObservationCategoryNo = sdr("VisionObservationCategoryNo"),
            .CategoryExplanation = sdr("CategoryExplanation"),
            .NoOfQuestions = sdr("NoOfQuestions"),
            .VisionObservationSection = Guid.Parse(sdr("VisionObservationSection")),
            .Archive = sdr("Archive")}
        Return M
    End Function

    ''' <summary>
    ''' Produces the unfiltered select that the lookup methods extend with their own where and order
    ''' clauses; Select * keeps the columns available to ReadLookup by name.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim VisionObservationCategoryTableName As String = "tblVisionObservationCategory"
        If UseMasterDatabase = True Then VisionObservationCategoryTableName = VisionObservationCategoryTableName & "Master"

        Return "Select * from " & VisionObservationCategoryTableName & ""
    End Function


    Public Async Function SelectByVisionObservationSectionAsync(ByVal VisionObservationSection As Guid, ByVal VisionObservationSectionResponse As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationCategory_SelectByVisionObservationSectionModel))
        ' Guids format in their default hyphenated form, so the args read like
        ' "VisionObservationSection=<guid>&VisionObservationSectionResponse=<guid>".
        Dim args As String = String.Format("VisionObservationSection={0}&VisionObservationSectionResponse={1}", VisionObservationSection, VisionObservationSectionResponse)
        Return Await GetListAsync(Of VisionObservationCategory_SelectByVisionObservationSectionModel)("VisionObservationCategory/SelectByVisionObservationSectionAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationCategoryListAsync(ByVal IncludeArchive As Boolean,
ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryModel))
        ' Booleans and integers format with their default text, e.g. IncludeArchive False, Offset
        ' 0 and Take 50 give "IncludeArchive=False&Offset=0&Take=50".
        Dim args As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of VisionObservationCategoryModel)("VisionObservationCategory/GetVisionObservationCategoryListAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationCategoryAsync(ByVal VisionObservationCategory As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of VisionObservationCategoryModel))
        Dim args As String = String.Format("VisionObservationCategory={0}", VisionObservationCategory)
        ' Uses the bare "VisionObservationCategory" route with GetAsync, unlike the list calls
        ' which name a specific action.
        Return Await GetAsync(Of VisionObservationCategoryModel)("VisionObservationCategory", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetVisionObservationCategoryByVisionObservationSectionAsync(ByVal VisionObservationSection As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryModel))
        Dim args As String = String.Format("VisionObservationSection={0}", VisionObservationSection)
        Return Await GetListAsync(Of VisionObservationCategoryModel)("VisionObservationCategory/GetVisionObservationCategoryByVisionObservationSectionAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateVisionObservationCategoryAsync(ByVal VisionObservationCategoryModel As VisionObservationCategoryModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await UpdateAsync(Of VisionObservationCategoryModel)("VisionObservationCategory", VisionObservationCategoryModel, UseMaster).ConfigureAwait(False)
        ' Change tracking is cleared only after a successful save, so a failed update leaves the
        ' model's pending changes in place for another attempt.
        If Reply.Success Then VisionObservationCategoryModel.AcceptAllChanges()
        Return Reply
    End Function

    Public Async Function GetVisionObservationCategoryToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncVisionObservationCategoryModel))
        ' Validation runs first so the table exists before any rows arrive, and its ReplyObject,
        ' True when the table was already current and False when it was just rebuilt, is passed on
        ' to GetToSyncAsync.
        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateResponse.Success = True Then
            Return Await GetToSyncAsync(Of syncVisionObservationCategoryModel)("VisionObservationCategory", ValidateResponse.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim Reply As New ServerLKModelListReplyContext(Of syncVisionObservationCategoryModel)
            ' The validation error is carried into a list reply of the right type so callers get
            ' one reply shape on both paths.
            Reply.SetError(ValidateResponse.ErrorContext, "")
            Return Reply
        End If
    End Function

    Public Async Function UpdateVisionObservationCategoryToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionObservationCategoryModel As syncVisionObservationCategoryModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-element list so single and batch writes share the same
        ' upsert logic.
        Return Await UpdateVisionObservationCategoryListToSyncAsync(RecordInSync, New List(Of syncVisionObservationCategoryModel) From {syncVisionObservationCategoryModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model in list order: a select on the key decides between update and insert, and
    ''' the first failure ends the loop with an error reply; rows already written stay written
    ''' because no transaction wraps the loop.
    ''' </summary>
    Public Async Function UpdateVisionObservationCategoryListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionObservationCategoryModels As List(Of syncVisionObservationCategoryModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateResponse.Success Then
            Return ValidateResponse.ToServerReplyContext
        End If

        Dim VisionObservationCategoryTableName As String = "tblVisionObservationCategory"
        If UseMasterDatabase = True Then VisionObservationCategoryTableName = VisionObservationCategoryTableName & "Master"

        ' The three commands are built once and reused for every model, with their parameters
        ' cleared before each use so values from the previous row never leak into the next.
        Dim SelectCommand As New SqliteCommand("Select [VisionObservationCategory] from " & VisionObservationCategoryTableName & " where VisionObservationCategory = @VisionObservationCategory", LocalDatabase.LocalDatabaseConnection)
        SelectCommand.CommandType = Data.CommandType.Text

        ' The key is set to its own value, and RecordDeleted is not in the set list, so a row
        ' already flagged as deleted stays flagged after an update.
        Dim UpdateCommand As New SqliteCommand("Update " & VisionObservationCategoryTableName & " Set [VisionObservationCategory] = @VisionObservationCategory,[VisionObservationCategoryDsc] = @VisionObservationCategoryDsc,[VisionObservationCategoryNo] = @VisionObservationCategoryNo,[CategoryExplanation] = @CategoryExplanation,[NoOfQuestions] = @NoOfQuestions,[VisionObservationSection] = @VisionObservationSection,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" &
                                               " Where  [VisionObservationCategory]= @VisionObservationCategory", LocalDatabase.LocalDatabaseConnection)
        UpdateCommand.CommandType = Data.CommandType.Text

        ' New rows always start with RecordDeleted 0 so the lookups return them.
        Dim InsertCommand As New SqliteCommand("Insert into " & VisionObservationCategoryTableName & "([VisionObservationCategory],[VisionObservationCategoryDsc],[VisionObservationCategoryNo],[CategoryExplanation],[NoOfQuestions],[VisionObservationSection],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted])" &
                                               " values (@VisionObservationCategory,@VisionObservationCategoryDsc,@VisionObservationCategoryNo,@CategoryExplanation,@NoOfQuestions,@VisionObservationSection,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCommand.CommandType = Data.CommandType.Text
        Dim Reply As New ServerReplyContext
        Try
            Dim ObjectExists As Boolean

            For Each M In syncVisionObservationCategoryModels
                ObjectExists = False
                ' For a database flagged as new the existence select is skipped and every model is
                ' inserted, saving one query per row.
                If LocalDatabase.IsNewDatabase Then
                    ObjectExists = False
                Else
                    SelectCommand.Parameters.Clear()
                    SelectCommand.Parameters.AddWithValue("@VisionObservationCategory", M.VisionObservationCategory.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await SelectCommand.ExecuteReaderAsync
                            ' Any returned row marks the key as present; as the key column is the
                            ' primary key at most one row can come back.
                            While sdr.Read
                                ObjectExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SelectCommand)
                        ' Returning from inside the Try still runs the Finally block, so the
                        ' commands are disposed on this path too.
                        Return Reply
                    End Try
                End If

                If ObjectExists Then
                    UpdateCommand.Parameters.Clear()
                    Try
                        UpdateCommand.Parameters.AddWithValue("@VisionObservationCategory", M.VisionObservationCategory.ToString)
                        UpdateCommand.Parameters.AddWithValue("@VisionObservationCategoryDsc", M.VisionObservationCategoryDsc)
                        UpdateCommand.Parameters.AddWithValue("@VisionObservationCategoryNo", M.VisionObservationCategoryNo)
                        UpdateCommand.Parameters.AddWithValue("@CategoryExplanation", M.CategoryExplanation)
                        UpdateCommand.Parameters.AddWithValue("@NoOfQuestions", M.NoOfQuestions)
                        UpdateCommand.Parameters.AddWithValue("@VisionObservationSection", M.VisionObservationSection.ToString)
                        UpdateCommand.Parameters.AddWithValue("@Archive", M.Archive)
                        ' When RecordInSync is True the row matches the server, so
                        ' ModifiedDateTime is cleared and LastSyncDateTime is set to now; when
                        ' False the row counts as locally changed, so ModifiedDateTime is now and
                        ' the model's own LastSyncDateTime is kept.
                        If RecordInSync = True Then
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are stored as minute-precision text, so 14:05:59 is written as
                            ' 14:05 and seconds are dropped.
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", M.LastSyncDateTime))
                        End If
                        Await UpdateCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCommand)
                        Return Reply
                    End Try
                Else
                    Try
                        InsertCommand.Parameters.Clear()
                        InsertCommand.Parameters.AddWithValue("@VisionObservationCategory", M.VisionObservationCategory.ToString)
                        InsertCommand.Parameters.AddWithValue("@VisionObservationCategoryDsc", M.VisionObservationCategoryDsc)
                        InsertCommand.Parameters.AddWithValue("@VisionObservationCategoryNo", M.VisionObservationCategoryNo)
                        InsertCommand.Parameters.AddWithValue("@CategoryExplanation", M.CategoryExplanation)
                        InsertCommand.Parameters.AddWithValue("@NoOfQuestions", M.NoOfQuestions)
                        InsertCommand.Parameters.AddWithValue("@VisionObservationSection", M.VisionObservationSection.ToString)
                        InsertCommand.Parameters.AddWithValue("@Archive", M.Archive)
                        If RecordInSync = True Then
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", M.LastSyncDateTime))
                        End If
                        Await InsertCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertCommand)
                        ' Exit For leaves the loop with the failure already recorded; the Finally
                        ' block still disposes the commands and the reply is returned below.
                        Exit For
                    End Try
                End If
            Next
        Catch e As Exception
            ' This outer handler covers failures outside the per-command Try blocks and records
            ' the connection string instead of a command dump.
            Reply.Success = False
            Reply.ErrorContext = GetErrorContext(e, System.Reflection.MethodBase.GetCurrentMethod.ToString())
            Reply.ErrorContext.AdditionalInformation = ("Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString)
        Finally
            SelectCommand.Dispose()
            UpdateCommand.Dispose()
            InsertCommand.Dispose()
        End Try
        Return Reply
    End Function

    ''' <summary>
    ''' With RecordInSync True the row is removed outright; otherwise it is only flagged with
    ''' RecordDeleted = 1, which hides it from the lookups while keeping the row in the table.
    ''' </summary>
    Public Async Function DeleteVisionObservationCategoryToSyncAsync(ByVal RecordInSync As Boolean, ByVal VisionObservationCategory As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateResponse.Success Then
            Return ValidateResponse.ToServerReplyContext
        End If

        Dim VisionObservationCategoryTableName As String = "tblVisionObservationCategory"
        If UseMasterDatabase = True Then VisionObservationCategoryTableName = VisionObservationCategoryTableName & "Master"

        Dim Reply As New ServerReplyContext
        If RecordInSync = True Then
            Using DeleteCommand As New SqliteCommand("Delete from " & VisionObservationCategoryTableName & " where [VisionObservationCategory] = @VisionObservationCategory", LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = Data.CommandType.Text
                Try
                    DeleteCommand.Parameters.AddWithValue("@VisionObservationCategory", VisionObservationCategory.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' An error is recorded but not returned early; the method falls through to the
                    ' final Return with Success False.
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        Else
            Using UpdateCommand As New SqliteCommand("Update " & VisionObservationCategoryTableName & " Set RecordDeleted = 1 where [VisionObservationCategory] = @VisionObservationCategory", LocalDatabase.LocalDatabaseConnection)
                UpdateCommand.CommandType = Data.CommandType.Text
                Try
                    UpdateCommand.Parameters.AddWithValue("@VisionObservationCategory", VisionObservationCategory.ToString)
                    Await UpdateCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCommand)
                End Try
            End Using
        End If

        Return Reply
    End Function


    ''' <summary>
    ''' Applies the same delete-or-flag choice as the single-key version to many keys in one
    ''' statement built with an In list.
    ''' </summary>
    Public Async Function DeleteVisionObservationCategoryListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncVisionObservationCategoryGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateResponse.Success Then
            Return ValidateResponse.ToServerReplyContext
        End If

        Dim VisionObservationCategoryTableName As String = "tblVisionObservationCategory"
        If UseMasterDatabase = True Then VisionObservationCategoryTableName = VisionObservationCategoryTableName & "Master"
        ' Builds a quoted, comma-separated list; two keys give "'<guid1>','<guid2>'", and an empty
        ' list gives "In ()", which SQLite accepts and which matches no rows.
        Dim syncVisionObservationCategoryGuidList As String = ""
        For Each syncVisionObservationCategoryGuid As Guid In syncVisionObservationCategoryGuids
            If syncVisionObservationCategoryGuidList <> "" Then syncVisionObservationCategoryGuidList &= ","
            syncVisionObservationCategoryGuidList &= "'" & syncVisionObservationCategoryGuid.ToString & "'"
        Next

        Dim Reply As New ServerReplyContext
        If RecordInSync = True Then
            ' The key list is written straight into the SQL text rather than passed as parameters,
            ' so the statement has no parameters to add.
            Using DeleteCommand As New SqliteCommand("Delete from " & VisionObservationCategoryTableName & " where [VisionObservationCategory] In (" & syncVisionObservationCategoryGuidList & ")", LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = Data.CommandType.Text
                Try
                    Await DeleteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        Else
            Using UpdateCommand As New SqliteCommand("Update " & VisionObservationCategoryTableName & " Set RecordDeleted = 1 where [VisionObservationCategory] In (" & syncVisionObservationCategoryGuidList & ")", LocalDatabase.LocalDatabaseConnection)
                UpdateCommand.CommandType = Data.CommandType.Text
                Try
                    Await UpdateCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCommand)
                End Try
            End Using
        End If

        Return Reply
    End Function

    ''' <summary>
    ''' Returns every category not flagged as deleted, optionally narrowed by a caller-supplied SQL
    ''' condition and ordered by the base sort order or by description.
    ''' </summary>
    Public Async Function VisionObservationCategoryLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKVisionObservationCategoryModel))
        Dim Reply As New ServerLKModelListReplyContext(Of LKVisionObservationCategoryModel)
        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim VisionObservationCategoryTableName As String = "tblVisionObservationCategory"
        If UseMasterDatabase = True Then VisionObservationCategoryTableName = VisionObservationCategoryTableName & "Master"
        If ValidateResponse.Success Then
            Dim SQLCommand As String = ""
            ' An empty sort order from the base falls back to ordering by description, qualified
            ' with the table name so it resolves against whichever table is in use.
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by " & VisionObservationCategoryTableName & ".VisionObservationCategoryDsc"
            End If
            SQLCommand = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQLCommand = SQLCommand & " where " & VisionObservationCategoryTableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot escape the
                ' deleted-row filter; "A=1 or B=2" becomes "where (A=1 or B=2) and
                ' tbl….RecordDeleted = 0".
                SQLCommand = SQLCommand & " where (" & Predicate & ")" & " and " & VisionObservationCategoryTableName & ".RecordDeleted = 0 " & SortOrder
            End If
            Using cmd As New SqliteCommand(SQLCommand, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            Reply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return Reply
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return Reply
                End Try
            End Using
        Else
            ' A failed validation skips the query and returns the validation error with an empty
            ' model list.
            Reply.Success = False
            Reply.ErrorContext = ValidateResponse.ErrorContext
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Reads one non-deleted category by key from the local table; if no row matches, Model is
    ''' never assigned and the reply still reports success.
    ''' </summary>
    Public Async Function VisionObservationCategoryLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKVisionObservationCategoryModel))
        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateResponse.Success Then
            Return New ServerLKModelReplyContext(Of LKVisionObservationCategoryModel) With {.Success = False, .ErrorContext = ValidateResponse.ErrorContext}
        End If
        Dim VisionObservationCategoryTableName As String = "tblVisionObservationCategory"
        If UseMasterDatabase = True Then VisionObservationCategoryTableName = VisionObservationCategoryTableName & "Master"

        Dim Reply As New ServerLKModelReplyContext(Of LKVisionObservationCategoryModel)
        ' The key is formatted into the SQL as text in the same default Guid form the sync writes
        ' use, so it compares equal to the stored value.
        Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where VisionObservationCategory = '{0}' and " & VisionObservationCategoryTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = Data.CommandType.Text
                Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    ' The loop keeps the last row read, and the primary key allows at most one.
                    While sdr.Read
                        Reply.Model = ReadLookup(sdr)
                    End While
                End Using
                Return Reply
            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                Return Reply
            End Try
        End Using
    End Function


    ''' <summary>
    ''' Returns the non-deleted categories that belong to one section, using the index built in
    ''' ValidateLocalTable.
    ''' </summary>
    Public Async Function VisionObservationCategoryLookupByVisionObservationSectionAsync(ByVal VisionObservationSection As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionObservationCategoryModel))
        Dim Reply As New ServerModelListReplyContext(Of LKVisionObservationCategoryModel)
        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateResponse.Success Then
            Reply.Success = False
            Reply.ErrorContext = ValidateResponse.ErrorContext
            Return Reply
        End If

        Dim VisionObservationCategoryTableName As String = "tblVisionObservationCategory"
        If UseMasterDatabase = True Then VisionObservationCategoryTableName = VisionObservationCategoryTableName & "Master"
        Dim SQLCommand As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            ' The fallback sort names the column unqualified, which works because the query reads
            ' from a single table.
            SortOrder = "order by VisionObservationCategoryDsc"
        End If
        SQLCommand = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled by String.Format below; the other pieces are joined in
        ' directly, so the Format call only substitutes the section Guid.
        SQLCommand = SQLCommand & " where VisionObservationSection = '{0}' and " & VisionObservationCategoryTableName & ".RecordDeleted=0 " & SortOrder

        ' Formatting the Guid through String.Format uses the same default text form the sync
        ' writes store, so the comparison on the text column matches.
        Using cmd As New SqliteCommand(String.Format(SQLCommand, VisionObservationSection), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = Data.CommandType.Text
                Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                    While sdr.Read
                        Reply.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                Return Reply
            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                Return Reply
            End Try
        End Using
    End Function
End Class
