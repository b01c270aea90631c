' Keeps a local SQLite table of consent question records in step with a remote service, and
' forwards plain reads and updates to that service. ValidateLocalTable makes sure the table (or
' its "Master" variant) exists at schema version 3. When the table is missing or at another
' version it rebuilds it and records the version in tblSyncTables. Every sync, delete and lookup
' method calls it before touching the table. Remote calls pass a "ConsentQuestion" route and a
' query string to the inherited GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync helpers.
' Local writes stamp ModifiedDateTime and LastSyncDateTime according to whether the record is
' already in sync, and lookups read rows not flagged RecordDeleted into LKConsentQuestionModel
' objects through ReadLookup.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports System.Text
Imports System.Reflection

''' <summary>
''' Every table-level method works out the same name: "tblConsentQuestion", or
''' "tblConsentQuestionMaster" when the master flag is set. The two tables are validated, versioned
''' and queried independently.
''' </summary>
Public Class ConsentQuestionProxy
    Inherits TortenixBaseProxy

#Region "ConsentQuestion SQL"
    ''' <summary>
    ''' Creates the proxy without assigning APIKey.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the given key in the inherited APIKey member.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Returns Success False, with the failing step's error context, if any database step fails.
    ''' Otherwise ReplyObject is True when the table was already current or was validated earlier.
    ''' It is False when the table had to be created or dropped and recreated, so the table is now
    ''' empty.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts True and is switched to False only after a rebuild.
        Dim oReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String
        TableName = "tblConsentQuestion"

        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        ' A name is added to ValidatedObjectList only after a successful check, so later calls
        ' skip all database work. A failed validation returns before that point and is retried on
        ' the next call.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then
            ' This number must match the CREATE statement below. Changing the columns without
            ' raising it leaves existing tables with the old layout, because the version test
            ' would still pass.
            Dim TableVersionNo As Integer = 3
            Dim LocalVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If LocalVersionNo.Success = False Then
                ' Carries the failed version lookup over as a Boolean-typed reply with False as
                ' its value.
                oReply = LocalVersionNo.asServerObjectReplyContext(False)
                Return oReply
            End If

            Dim bTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If bTableExists.Success = False Then
                ' The existence check already returns a Boolean reply, so its failure is passed
                ' back unchanged.
                Return bTableExists
            End If

            ' A rebuild happens when the stored version differs or the table is absent. Example:
            ' stored version 2 with the table present means drop, create, then update the version
            ' to 3. Stored version 3 with the table missing means create, then update, since the
            ' version is not -1.
            If LocalVersionNo.ReplyObject <> TableVersionNo OrElse bTableExists.ReplyObject = False Then

                If bTableExists.ReplyObject Then
                    ' Dropping discards every local row, including unsynced changes. Callers learn
                    ' of the rebuild only through ReplyObject being False.
                    Dim rReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If rReply.Success = False Then
                        oReply.Success = False
                        oReply.ErrorContext = rReply.ErrorContext
                        Return oReply
                    End If
                End If

                Dim sql As New StringBuilder
                sql.AppendLine("CREATE TABLE " & TableName & "(")
                ' The key column holds the Guid as text. ReadLookup parses it back with
                ' Guid.Parse, and every query binds or quotes the Guid's string form.
                sql.AppendLine("  [ConsentQuestion] [text]  Not NULL Primary Key, ")
                sql.AppendLine("  [ConsentQuestionDsc] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [ConsentQuestionPositive] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [ConsentQuestionNegative] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [ConsentQuestionAdditionalText] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [ContactCategory] [int]  Not NULL, ")
                sql.AppendLine("  [MinorOrAdult] [tinyint]  Not NULL, ")
                sql.AppendLine("  [ValidMonths] [tinyint]  Not NULL, ")
                sql.AppendLine("  [OrderBy] [int]  Not NULL, ")
                sql.AppendLine("  [Archive] [bit]  Not NULL, ")
                ' RecordDeleted is the soft-delete flag. Inserts write 0, an unsynced delete
                ' writes 1, and both lookup methods return only rows with 0.
                sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' ModifiedDateTime is written as NULL when a record is stored as in sync, and as
                ' the current time when it is stored as changed locally.
                sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim cReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If cReply.Success = False Then
                    oReply.Success = False
                    oReply.ErrorContext = cReply.ErrorContext
                    Return oReply
                End If
                ' A version of -1 leads to inserting a new row into tblSyncTables. Any other value
                ' updates the existing row for this table name.
                If LocalVersionNo.ReplyObject = -1 Then
                    cReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & TableVersionNo & ")")
                    If cReply.Success = False Then
                        oReply.Success = False
                        oReply.ErrorContext = cReply.ErrorContext
                        Return oReply
                    End If
                Else
                    cReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & TableVersionNo & " where TableName = '" & TableName & "'")
                    If cReply.Success = False Then
                        oReply.Success = False
                        oReply.ErrorContext = cReply.ErrorContext
                        Return oReply
                    End If
                End If

                ' Signals that the table is freshly built. GetConsentQuestionToSyncAsync passes
                ' this value on to GetToSyncAsync.
                oReply.ReplyObject = False
            End If

            ' Reached both when the table was already current and after a successful rebuild.
            LocalDatabase.ValidatedObjectList.Add(TableName)
        End If

        Return oReply

    End Function

    ''' <summary>
    ''' Maps the current reader row by column name, so it works with the SELECT * from LookupSQL.
    ''' RecordDeleted and the two timestamp columns are not read. A key that is not a valid Guid
    ''' string makes Guid.Parse throw, and the lookup methods' Catch blocks turn that into an error
    ''' reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKConsentQuestionModel
        Dim oLookupModel As New LKConsentQuestionModel With {.ConsentQuestion = Guid.Parse(sdr("ConsentQuestion")), _
.ConsentQuestionDsc = sdr("ConsentQuestionDsc"), _
.ConsentQuestionPositive = sdr("ConsentQuestionPositive"), _
.ConsentQuestionNegative = sdr("ConsentQuestionNegative"), _
.ConsentQuestionAdditionalText = sdr("ConsentQuestionAdditionalText"), _
.ContactCategory = sdr("ContactCategory"), _
.MinorOrAdult = sdr("MinorOrAdult"), _
.ValidMonths = sdr("ValidMonths"), _
.OrderBy = sdr("OrderBy"), _
.Archive = sdr("Archive")}
        Return oLookupModel
    End Function

    ''' <summary>
    ''' Returns the bare SELECT with no WHERE or ORDER BY. Both lookup methods append those clauses
    ''' to it.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String
        TableName = "tblConsentQuestion"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Return ("Select * from " & TableName & "")
    End Function

    ''' <summary>
    ''' Works only against the remote service; the local table is neither validated nor read.
    ''' Example: IncludeArchive True, Offset 0 and Take 50 give
    ''' "IncludeArchive=True&amp;Offset=0&amp;Take=50".
    ''' </summary>
    Public Async Function GetConsentQuestionListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ConsentQuestionModel))
        Dim sRequest As String
        sRequest = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ConsentQuestionModel)("ConsentQuestion/GetConsentQuestionListAsync", sRequest, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The Guid is formatted with its default hyphenated form into "ConsentQuestion=…".
    ''' </summary>
    Public Async Function GetConsentQuestionAsync(ConsentQuestion As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ConsentQuestionModel))
        Dim sRequest As String
        sRequest = String.Format("ConsentQuestion={0}", ConsentQuestion)
        Return Await GetAsync(Of ConsentQuestionModel)("ConsentQuestion", sRequest, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful reply, so a failed update leaves the model's
    ''' state as it was passed in.
    ''' </summary>
    Public Async Function UpdateConsentQuestionAsync(ConsentQuestionModel As ConsentQuestionModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim sReply As ServerReplyContext = Await UpdateAsync(Of ConsentQuestionModel)("ConsentQuestion", ConsentQuestionModel, UseMaster).ConfigureAwait(False)
        If sReply.Success Then
            ConsentQuestionModel.AcceptAllChanges()
        End If
        Return sReply
    End Function


    'Sync Tasks
    Public Async Function GetConsentQuestionToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncConsentQuestionModel))
        ' The Boolean from validation (False after a rebuild) goes to GetToSyncAsync as its second
        ' argument. A validation failure returns an empty list reply carrying the error.
        Dim LocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTableReply.Success Then
            Return Await GetToSyncAsync(Of syncConsentQuestionModel)("ConsentQuestion", LocalTableReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim oReply As New ServerLKModelListReplyContext(Of syncConsentQuestionModel)
            oReply.SetError(LocalTableReply.ErrorContext, "")
            Return oReply
        End If

    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so that insert-or-update logic lives only in the
    ''' list version.
    ''' </summary>
    Public Async Function UpdateConsentQuestionToSyncAsync(RecordInSync As Boolean, syncConsentQuestionModel As syncConsentQuestionModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateConsentQuestionListToSyncAsync(RecordInSync, New List(Of syncConsentQuestionModel) From {syncConsentQuestionModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' For each model it checks whether the key exists, then updates or inserts. Each statement
    ''' runs on its own, so rows written before a failure stay written. A failed select or update
    ''' returns at once; a failed insert leaves the loop. Either way, the Finally block disposes all
    ''' three commands before the reply goes back.
    ''' </summary>
    Public Async Function UpdateConsentQuestionListToSyncAsync(RecordInSync As Boolean, syncConsentQuestionModels As List(Of syncConsentQuestionModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim LocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTableReply.Success = False Then
            Return LocalTableReply.ToServerReplyContext
        End If

        Dim TableName As String
        TableName = "tblConsentQuestion"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        ' The three commands are built once and reused for every model, with parameters cleared
        ' before each use.
        Dim SelectCommand As SqliteCommand = New SqliteCommand("Select [ConsentQuestion] from " & TableName & " where ConsentQuestion = @ConsentQuestion", LocalDatabase.LocalDatabaseConnection)
        SelectCommand.CommandType = CommandType.Text
        Dim UpdateCommand As SqliteCommand = _
            New SqliteCommand("Update " & TableName & " Set [ConsentQuestion] = @ConsentQuestion,[ConsentQuestionDsc] = @ConsentQuestionDsc,[ConsentQuestionPositive] = @ConsentQuestionPositive,[ConsentQuestionNegative] = @ConsentQuestionNegative,[ConsentQuestionAdditionalText] = @ConsentQuestionAdditionalText,[ContactCategory] = @ContactCategory,[MinorOrAdult] = @MinorOrAdult,[ValidMonths] = @ValidMonths,[OrderBy] = @OrderBy,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ConsentQuestion]= @ConsentQuestion", LocalDatabase.LocalDatabaseConnection)
        UpdateCommand.CommandType = CommandType.Text
        Dim InsertCommand As SqliteCommand = _
            New SqliteCommand("Insert into " & TableName & "([ConsentQuestion],[ConsentQuestionDsc],[ConsentQuestionPositive],[ConsentQuestionNegative],[ConsentQuestionAdditionalText],[ContactCategory],[MinorOrAdult],[ValidMonths],[OrderBy],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (" & _
            "@ConsentQuestion,@ConsentQuestionDsc,@ConsentQuestionPositive,@ConsentQuestionNegative,@ConsentQuestionAdditionalText,@ContactCategory,@MinorOrAdult,@ValidMonths,@OrderBy,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCommand.CommandType = CommandType.Text
        Dim oReply As New ServerReplyContext

        Try
            For Each syncConsentQuestionModel As syncConsentQuestionModel In syncConsentQuestionModels
                Dim RecordExists As Boolean = False

                ' A new database has no rows, so the existence query is skipped and every model
                ' goes to the insert branch.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else
                    SelectCommand.Parameters.Clear()
                    SelectCommand.Parameters.AddWithValue("@ConsentQuestion", syncConsentQuestionModel.ConsentQuestion.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await SelectCommand.ExecuteReaderAsync
                            ' Any row read marks the record as existing; the primary key allows at
                            ' most one.
                            Do While sdr.Read
                                RecordExists = True
                            Loop
                        End Using
                    Catch ex As Exception
                        oReply.Success = False
                        oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCommand)
                        ' Returning from inside the outer Try still runs its Finally, so the
                        ' commands are disposed.
                        Return oReply
                    End Try
                End If

                If RecordExists Then
                    UpdateCommand.Parameters.Clear()
                    Try
                        ' The SET list rewrites the key with the same value that the WHERE clause
                        ' matches on, so the key itself never changes.
                        UpdateCommand.Parameters.AddWithValue("@ConsentQuestion", syncConsentQuestionModel.ConsentQuestion.ToString)
                        UpdateCommand.Parameters.AddWithValue("@ConsentQuestionDsc", syncConsentQuestionModel.ConsentQuestionDsc)
                        UpdateCommand.Parameters.AddWithValue("@ConsentQuestionPositive", syncConsentQuestionModel.ConsentQuestionPositive)
                        UpdateCommand.Parameters.AddWithValue("@ConsentQuestionNegative", syncConsentQuestionModel.ConsentQuestionNegative)
                        UpdateCommand.Parameters.AddWithValue("@ConsentQuestionAdditionalText", syncConsentQuestionModel.ConsentQuestionAdditionalText)
                        UpdateCommand.Parameters.AddWithValue("@ContactCategory", syncConsentQuestionModel.ContactCategory)
                        UpdateCommand.Parameters.AddWithValue("@MinorOrAdult", syncConsentQuestionModel.MinorOrAdult)
                        UpdateCommand.Parameters.AddWithValue("@ValidMonths", syncConsentQuestionModel.ValidMonths)
                        UpdateCommand.Parameters.AddWithValue("@OrderBy", syncConsentQuestionModel.OrderBy)
                        UpdateCommand.Parameters.AddWithValue("@Archive", syncConsentQuestionModel.Archive)
                        ' When in sync, ModifiedDateTime is cleared and LastSyncDateTime becomes
                        ' now, formatted to the minute, so 14:05:37 is stored as 14:05. Otherwise
                        ' ModifiedDateTime becomes now and LastSyncDateTime keeps the model's own
                        ' value.
                        If RecordInSync Then
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncConsentQuestionModel.LastSyncDateTime))
                        End If
                        Await UpdateCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        oReply.Success = False
                        oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        Return oReply
                    End Try
                Else
                    Try
                        ' Same parameter set and timestamp rules as the update branch.
                        ' RecordDeleted is written as the literal 0 in the INSERT text.
                        InsertCommand.Parameters.Clear()
                        InsertCommand.Parameters.AddWithValue("@ConsentQuestion", syncConsentQuestionModel.ConsentQuestion.ToString)
                        InsertCommand.Parameters.AddWithValue("@ConsentQuestionDsc", syncConsentQuestionModel.ConsentQuestionDsc)
                        InsertCommand.Parameters.AddWithValue("@ConsentQuestionPositive", syncConsentQuestionModel.ConsentQuestionPositive)
                        InsertCommand.Parameters.AddWithValue("@ConsentQuestionNegative", syncConsentQuestionModel.ConsentQuestionNegative)
                        InsertCommand.Parameters.AddWithValue("@ConsentQuestionAdditionalText", syncConsentQuestionModel.ConsentQuestionAdditionalText)
                        InsertCommand.Parameters.AddWithValue("@ContactCategory", syncConsentQuestionModel.ContactCategory)
                        InsertCommand.Parameters.AddWithValue("@MinorOrAdult", syncConsentQuestionModel.MinorOrAdult)
                        InsertCommand.Parameters.AddWithValue("@ValidMonths", syncConsentQuestionModel.ValidMonths)
                        InsertCommand.Parameters.AddWithValue("@OrderBy", syncConsentQuestionModel.OrderBy)
                        InsertCommand.Parameters.AddWithValue("@Archive", syncConsentQuestionModel.Archive)
                        If RecordInSync Then
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncConsentQuestionModel.LastSyncDateTime))
                        End If
                        Await InsertCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        oReply.Success = False
                        oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                        ' Unlike the select and update failures, this leaves the loop. Control
                        ' then reaches the final Return with the failed reply after the commands
                        ' are disposed.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches errors raised outside the inner Try blocks, such as while enumerating the
            ' list. It attaches the connection string instead of a command dump.
            oReply.Success = False
            oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            oReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            SelectCommand.Dispose()
            UpdateCommand.Dispose()
            InsertCommand.Dispose()
        End Try

        Return oReply
    End Function

    ''' <summary>
    ''' When the record is in sync the row is removed outright. Otherwise it is kept with
    ''' RecordDeleted = 1, which hides it from both lookups. An ID with no matching row affects
    ''' nothing and still returns success.
    ''' </summary>
    Public Async Function DeleteConsentQuestionToSyncAsync(RecordInSync As Boolean, ConsentQuestion As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim LocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTableReply.Success = False Then
            Return LocalTableReply.ToServerReplyContext
        End If

        Dim TableName As String
        TableName = "tblConsentQuestion"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Dim oReply As New ServerReplyContext

        If RecordInSync Then
            Using DeleteCommand As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [ConsentQuestion] = @ConsentQuestion", LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = CommandType.Text
                Try
                    DeleteCommand.Parameters.AddWithValue("@ConsentQuestion", ConsentQuestion.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        Else
            Using DeleteCommand As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ConsentQuestion] = @ConsentQuestion", LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = CommandType.Text
                Try
                    DeleteCommand.Parameters.AddWithValue("@ConsentQuestion", ConsentQuestion.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        End If

        Return oReply
    End Function

    ''' <summary>
    ''' Same in-sync rule as the single delete, applied to all IDs in one statement.
    ''' </summary>
    Public Async Function DeleteConsentQuestionListToSyncAsync(RecordInSync As Boolean, syncConsentQuestionGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim LocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTableReply.Success = False Then
            Return LocalTableReply.ToServerReplyContext
        End If

        Dim TableName As String
        TableName = "tblConsentQuestion"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim sInList As String = ""

        ' Builds a comma-separated list of quoted Guid strings. Two IDs give 'a-…','b-…'. An empty
        ' list leaves nothing between the parentheses of the IN clause.
        For Each syncConsentQuestionGuid As Guid In syncConsentQuestionGuids
            If sInList <> "" Then
                sInList = sInList & ","
            End If
            sInList = sInList & "'" & syncConsentQuestionGuid.ToString & "'"
        Next

        Dim oReply As New ServerReplyContext

        If RecordInSync Then
            Using DeleteCommand As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [ConsentQuestion] In (" & sInList & ")", LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = CommandType.Text
                Try
                    Await DeleteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        Else
            Using DeleteCommand As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ConsentQuestion] In (" & sInList & ")", LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = CommandType.Text
                Try
                    Await DeleteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        End If

        Return oReply
    End Function

    'lookups
    Public Async Function ConsentQuestionLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKConsentQuestionModel))
        ' Returns non-deleted rows, optionally narrowed by a raw SQL Predicate. Example with
        ' Predicate "Archive = 0" and no configured sort order: "Select * from tblConsentQuestion
        ' where (Archive = 0) and tblConsentQuestion.RecordDeleted = 0 order by
        ' tblConsentQuestion.ConsentQuestionDsc".
        Dim mReply As New ServerLKModelListReplyContext(Of LKConsentQuestionModel)
        Dim LocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String
        TableName = "tblConsentQuestion"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        If LocalTableReply.Success Then
            Dim sWhereClause As String = ""
            ' The result is appended as is, so a non-empty value must carry its own "order by"
            ' keyword.
            Dim sOrderBy As String = GetLookupListSortOrder()

            If sOrderBy = "" Then
                sOrderBy = "order by " & TableName & ".ConsentQuestionDsc"
            End If

            sWhereClause = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                sWhereClause = sWhereClause & " where " & TableName & ".RecordDeleted = 0 " & _
sOrderBy

            Else
                ' The parentheses keep an OR inside Predicate from bypassing the RecordDeleted
                ' filter.
                sWhereClause = sWhereClause & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & _
sOrderBy
            End If

            Using LookupCmd As SqliteCommand = New SqliteCommand(sWhereClause, LocalDatabase.LocalDatabaseConnection)
                Try
                    LookupCmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await LookupCmd.ExecuteReaderAsync
                        Do While sdr.Read
                            mReply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using

                    Return mReply
                Catch ex As Exception
                    mReply.Success = False
                    mReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    mReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCmd)

                    Return mReply
                End Try
            End Using

        End If

        ' Reached only when validation failed, since both paths inside the If return.
        mReply.Success = False
        mReply.ErrorContext = LocalTableReply.ErrorContext
        Return mReply
    End Function

    ''' <summary>
    ''' Looks up a single ID among non-deleted rows. A missing or soft-deleted ID is not treated as
    ''' an error: the reply keeps its default success state and Model is never assigned.
    ''' </summary>
    Public Async Function ConsentQuestionLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKConsentQuestionModel))
        Dim LocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTableReply.Success = False Then
            Return New ServerLKModelReplyContext(Of LKConsentQuestionModel) With {.Success = False, .ErrorContext = LocalTableReply.ErrorContext}
        End If

        Dim TableName As String
        TableName = "tblConsentQuestion"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim mReply As New ServerLKModelReplyContext(Of LKConsentQuestionModel)

        ' The Guid's string form is placed inside the quotes by String.Format. LookupSQL and the
        ' table name contain no braces, so {0} is the only placeholder.
        Using LookupCmd As SqliteCommand = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ConsentQuestion = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                LookupCmd.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await LookupCmd.ExecuteReaderAsync
                    ' The key is unique, so this loop assigns Model at most once.
                    Do While sdr.Read
                        mReply.Model = ReadLookup(sdr)
                    Loop
                End Using

                Return mReply
            Catch ex As Exception
                mReply.Success = False
                mReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                mReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCmd)

                Return mReply
            End Try
        End Using

    End Function
#End Region

End Class
