' Keeps a local SQLite table of teacher contracts in step with a remote service and serves lookups
' from it. Every local read or write first calls ValidateLocalTable, which creates or rebuilds
' tblTeacherContract (or tblTeacherContractMaster when the master flag is set) at schema version
' 1. It then adds the name to LocalDatabase.ValidatedObjectList, so later calls skip the check.
' Remote list, get, update and to-sync reads are handed to inherited base-proxy calls. Sync writes
' upsert, hard-delete or mark rows locally, and the lookup methods read unmarked rows back through
' LookupSQL and ReadLookup.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Each method builds its table name the same way, by appending "Master" when its flag is set, so
''' both tables go through identical code and must keep the same columns.
''' </summary>
Public Class TeacherContractProxy
    Inherits TortenixBaseProxy

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey property after the base constructor has run.
    ''' </summary>
    Public Sub New(APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' Returns True when the table was already present at version 1, and False when it has just
    ''' been created or rebuilt, so callers can tell that the local table now holds no rows. Any
    ''' failing step returns at once with Success False and the failing call's error, and the table
    ''' name is then not cached.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim SRC As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim TableName As String = "tblTeacherContract"
        If UseMasterDatabase Then TableName &= "Master"

        ' Tables already in the shared validated list skip every database check, so the version
        ' and schema are checked only the first time each table name is met.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then

            Dim Exists As ServerObjectReplyContext(Of Boolean)
            Dim LocalVersionNo As ServerObjectReplyContext(Of Integer)

            ' This is the schema version the CREATE statement below produces; changing the columns
            ' means raising it so existing local tables are dropped and rebuilt.
            Dim TableVersionNo As Integer = 1

            LocalVersionNo = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If LocalVersionNo.Success = False Then
                SRC = LocalVersionNo.asServerObjectReplyContext(False)
                Return SRC
            End If

            Exists = LocalDatabase.TableExists(TableName)
            ' Exists has the same reply type as this method, so its failure reply can be passed
            ' back unchanged.
            If Not Exists.Success Then Return Exists

            ' A rebuild happens when the recorded version differs from 1 or the table is missing;
            ' for example, a recorded version of 0 with the table present drops it and creates it
            ' again, losing its rows.
            If LocalVersionNo.ReplyObject <> TableVersionNo OrElse
                Exists.ReplyObject = False Then

                Dim SRC2 As ServerReplyContext

                If Exists.ReplyObject Then
                    SRC2 = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If SRC2.Success = False Then
                        SRC.Success = False
                        SRC.ErrorContext = SRC2.ErrorContext
                        Return SRC
                    End If
                End If

                Dim Sb As New Text.StringBuilder
                Sb.AppendLine("CREATE TABLE " & TableName & "(")
                Sb.AppendLine("  [TeacherContract] [text]  Not NULL Primary Key, ")
                Sb.AppendLine("  [TeacherContractDsc] [nvarchar]  Not NULL, ")
                Sb.AppendLine("  [Archive] [bit]  Not NULL, ")
                Sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                Sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                Sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                SRC2 = LocalDatabase.ExecuteLocalSQL(Sb.ToString)
                If SRC2.Success = False Then
                    SRC.Success = False
                    SRC.ErrorContext = SRC2.ErrorContext
                    Return SRC
                End If

                ' A version of -1 is treated as having no row for this table in tblSyncTables, so
                ' one is inserted; any other value updates the existing row to 1.
                If LocalVersionNo.ReplyObject = -1 Then
                    SRC2 = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
                    If SRC2.Success = False Then
                        SRC.Success = False
                        SRC.ErrorContext = SRC2.ErrorContext
                        Return SRC
                    End If
                Else
                    SRC2 = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
                    If SRC2.Success = False Then
                        SRC.Success = False
                        SRC.ErrorContext = SRC2.ErrorContext
                        Return SRC
                    End If
                End If

                ' Reports the rebuild to the caller; the cache entry below is still added because
                ' the table is now valid.
                SRC.ReplyObject = False

            End If

            LocalDatabase.ValidatedObjectList.Add(TableName)
        End If

        Return SRC

    End Function


    ''' <summary>
    ''' Converts one reader row into a lookup model; Guid.Parse throws if the stored key text is not
    ''' a well-formed Guid, and the conversions expect the NOT NULL columns set by the schema.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTeacherContractModel
        Dim SOM As New LKTeacherContractModel With {.TeacherContract = Guid.Parse(CStr(sdr.Item("TeacherContract"))),
        .TeacherContractDsc = CStr(sdr.Item("TeacherContractDsc")),
        .Archive = CBool(sdr.Item("Archive"))}
        Return SOM
    End Function

    ''' <summary>
    ''' Returns only the bare select; callers append their own where and order clauses to it.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String

        Dim TableName As String = "tblTeacherContract"
        If UseMasterDatabase Then TableName &= "Master"


        Return "Select * from " & TableName & ""

    End Function

#Region "Model Functions"

    ''' <summary>
    ''' Sends the paging values as a query string; a Boolean is formatted as True or False, so
    ''' IncludeArchive=True&amp;Offset=0&amp;Take=50 is sent for those inputs.
    ''' </summary>
    Public Async Function GetTeacherContractListAsync(IncludeArchive As Boolean,
                                                      Offset As Integer,
                                                      Take As Integer,
                                                      Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelListReplyContext(Of TeacherContractModel))

        Dim Parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of TeacherContractModel)("TeacherContract/GetTeacherContractListAsync",
                                                           Parameters, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The Guid is formatted in its default hyphenated form, and the mask is passed through
    ''' unchanged to the service.
    ''' </summary>
    Public Async Function GetTeacherContractAsync(TeacherContract As Guid,
                                                            TeacherContractDependantsMask As Integer,
                                                      Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerModelReplyContext(Of TeacherContractModel))

        Dim Parameters As String = String.Format("TeacherContract={0}&TeacherContractDependantsMask={1}", TeacherContract, TeacherContractDependantsMask)
        Return Await GetAsync(Of TeacherContractModel)("TeacherContract", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateTeacherContractAsync(TeacherContractModel As TeacherContractModel,
                                         Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        ' AcceptAllChanges runs only on success, so after a failed update the model keeps its
        ' pending changes and can be sent again.
        Dim src = Await UpdateAsync(Of TeacherContractModel)("TeacherContract", TeacherContractModel, UseMaster).ConfigureAwait(False)
        If src.Success Then TeacherContractModel.AcceptAllChanges()

        Return src

    End Function


#Region "Sync Functions"


    ''' <summary>
    ''' Validates the local table first and passes its reply value, False right after a rebuild, to
    ''' GetToSyncAsync together with the sync window and paging values.
    ''' </summary>
    Public Async Function GetTeacherContractToSyncAsync(LastSyncDateTime As Date,
                                                   Offset As Integer,
                                                   Take As Integer,
                                                   Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncTeacherContractModel))

        Dim src As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If src.Success = False Then
            Dim ErrorReply As New ServerLKModelListReplyContext(Of syncTeacherContractModel)
            ErrorReply.SetError(src.ErrorContext, "")
            Return ErrorReply
        End If

        Return Await GetToSyncAsync(Of syncTeacherContractModel)("TeacherContract", src.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so both entry points share the same upsert logic.
    ''' </summary>
    Public Async Function UpdateTeacherContractToSyncAsync(RecordInSync As Boolean,
                                                   syncTeacherContractModel As syncTeacherContractModel,
                                                   Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Return Await UpdateTeacherContractListToSyncAsync(RecordInSync,
                                            New List(Of syncTeacherContractModel) From {syncTeacherContractModel}, UseMasterDatabase)

    End Function

    ''' <summary>
    ''' Upserts each model into the local table, reusing one check, one update and one insert
    ''' command for the whole list and clearing their parameters before each row. Processing stops
    ''' at the first failing statement, and rows written before it stay written. An empty list runs
    ''' no statement and returns the fresh reply untouched.
    ''' </summary>
    Public Async Function UpdateTeacherContractListToSyncAsync(RecordInSync As Boolean,
                                                   syncTeacherContractModels As List(Of syncTeacherContractModel),
                                                   Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim src As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If src.Success = False Then
            Return src.ToServerReplyContext
        End If

        Dim TableName As String = "tblTeacherContract"
        If UseMasterDatabase Then TableName &= "Master"

        ' Reset for every model; it ends True only when the check query returns a row with the
        ' same key.
        Dim rsc As Boolean
        Using CheckCommand As SqliteCommand = New SqliteCommand("Select [TeacherContract] from " & TableName & " where TeacherContract = @TeacherContract",
                                      LocalDatabase.LocalDatabaseConnection)
            CheckCommand.CommandType = CommandType.Text

            Using UpdateCommand As SqliteCommand = New SqliteCommand("Update " & TableName & " Set [TeacherContract] = @TeacherContract,[TeacherContractDsc] = @TeacherContractDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeacherContract]= @TeacherContract",
                           LocalDatabase.LocalDatabaseConnection)
                UpdateCommand.CommandType = CommandType.Text

                Using InsertCommand As SqliteCommand = New SqliteCommand("Insert into " & TableName & "([TeacherContract],[TeacherContractDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeacherContract,@TeacherContractDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)",
                               LocalDatabase.LocalDatabaseConnection)
                    InsertCommand.CommandType = CommandType.Text

                    Dim SRC2 As New ServerReplyContext

                    Try
                        For Each TeacherContractModel In syncTeacherContractModels

                            rsc = False
                            ' On a database flagged as new the existence check is skipped, so
                            ' every model goes straight to the insert branch.
                            If LocalDatabase.IsNewDatabase = False Then
                                CheckCommand.Parameters.Clear()
                                CheckCommand.Parameters.AddWithValue("@TeacherContract", TeacherContractModel.TeacherContract.ToString)
                                Try
                                    Using sdr = Await CheckCommand.ExecuteReaderAsync
                                        Do While sdr.Read
                                            rsc = True
                                        Loop
                                    End Using
                                Catch ex As Exception
                                    SRC2.Success = False
                                    SRC2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                    SRC2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCommand)
                                    Return SRC2
                                End Try

                            End If

                            ' The update leaves RecordDeleted as stored, while the insert always
                            ' writes 0.
                            If rsc = True Then
                                UpdateCommand.Parameters.Clear()
                                UpdateCommand.Parameters.AddWithValue("@TeacherContract", TeacherContractModel.TeacherContract.ToString)
                                UpdateCommand.Parameters.AddWithValue("@TeacherContractDsc", TeacherContractModel.TeacherContractDsc)
                                UpdateCommand.Parameters.AddWithValue("@Archive", TeacherContractModel.Archive)


                                ' A record marked in sync gets no ModifiedDateTime and a
                                ' LastSyncDateTime of now. Otherwise ModifiedDateTime is now and
                                ' LastSyncDateTime keeps the model's value. Times are written as
                                ' text to the minute, so 14:05:37 is stored as 14:05.
                                If RecordInSync Then
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                Else
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", TeacherContractModel.LastSyncDateTime))
                                End If


                                Try
                                    Await UpdateCommand.ExecuteNonQueryAsync()
                                Catch ex As Exception
                                    SRC2.Success = False
                                    SRC2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                    SRC2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                                    Return SRC2
                                End Try


                            Else
                                InsertCommand.Parameters.Clear()
                                InsertCommand.Parameters.AddWithValue("@TeacherContract", TeacherContractModel.TeacherContract.ToString)
                                InsertCommand.Parameters.AddWithValue("@TeacherContractDsc", TeacherContractModel.TeacherContractDsc)
                                InsertCommand.Parameters.AddWithValue("@Archive", TeacherContractModel.Archive)

                                If RecordInSync Then
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                Else
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", TeacherContractModel.LastSyncDateTime))
                                End If

                                Try
                                    Await InsertCommand.ExecuteNonQueryAsync()
                                Catch ex As Exception
                                    SRC2.Success = False
                                    SRC2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                    SRC2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                                    ' Unlike the check and update failures, this leaves the loop
                                    ' instead of returning, but the result is the same: SRC2 is
                                    ' returned below carrying this error.
                                    Exit For
                                End Try

                            End If

                        Next
                    Catch ex As Exception
                        SRC2.Success = False
                        SRC2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ' Failures outside the per-statement handlers record the connection string
                        ' rather than the command text.
                        SRC2.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
                    End Try

                    Return SRC2

                End Using
            End Using
        End Using

    End Function

    ''' <summary>
    ''' With RecordInSync the row is removed outright. Otherwise it is only marked with
    ''' RecordDeleted = 1, which the lookup methods filter out, so the row stays in the table.
    ''' </summary>
    Public Async Function DeleteTeacherContractToSyncAsync(RecordInSync As Boolean,
                                                   TeacherContract As Guid,
                                                   Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim src As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If src.Success = False Then Return src.ToServerReplyContext

        Dim TableName As String = "tblTeacherContract"
        If UseMasterDatabase Then TableName &= "Master"
        Dim SRC2 As New ServerReplyContext

        If RecordInSync Then

            Using DeleteCommand As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [TeacherContract] = @TeacherContract",
                                      LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = CommandType.Text

                Try
                    DeleteCommand.Parameters.AddWithValue("@TeacherContract", TeacherContract.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    SRC2.Success = False
                    SRC2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try

            End Using

        Else
            Using UpdateCommand As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [TeacherContract] = @TeacherContract",
                                      LocalDatabase.LocalDatabaseConnection)
                UpdateCommand.CommandType = CommandType.Text

                Try
                    UpdateCommand.Parameters.AddWithValue("@TeacherContract", TeacherContract.ToString)
                    Await UpdateCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    SRC2.Success = False
                    SRC2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                End Try

            End Using
        End If

        Return SRC2

    End Function

    ''' <summary>
    ''' Builds one IN list of quoted Guid strings so all keys go to the database in a single
    ''' statement; for two keys the clause reads In ('first-guid','second-guid').
    ''' </summary>
    Public Async Function DeleteTeacherContractListToSyncAsync(RecordInSync As Boolean,
                                                   syncTeacherContractGuids As List(Of Guid),
                                                   Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim src As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If src.Success = False Then
            Return src.ToServerReplyContext
        End If

        Dim TableName As String = "tblTeacherContract"
        If UseMasterDatabase Then TableName &= "Master"

        Dim WhereCLause As String = ""
        For Each TeacherContract In syncTeacherContractGuids
            If WhereCLause <> "" Then WhereCLause &= ","
            WhereCLause &= "'" & TeacherContract.ToString & "'"
        Next

        Dim SRC2 As New ServerReplyContext

        ' Same choice as the single-key delete: a hard delete when in sync, otherwise marking
        ' RecordDeleted = 1 on every listed row.
        If RecordInSync Then

            Using DeleteCommand As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [TeacherContract] In (" & WhereCLause & ")",
                                      LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = CommandType.Text

                Try
                    Await DeleteCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    SRC2.Success = False
                    SRC2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try

            End Using

        Else
            Using UpdateCommand As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [TeacherContract] In (" & WhereCLause & ")",
                                      LocalDatabase.LocalDatabaseConnection)
                UpdateCommand.CommandType = CommandType.Text

                Try
                    Await UpdateCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    SRC2.Success = False
                    SRC2.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC2.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                End Try

            End Using
        End If

        Return SRC2
    End Function


#End Region
#End Region

#Region "Lookup Functions"

    ''' <summary>
    ''' Reads every unmarked row, optionally narrowed by Predicate, and orders it by the sort order
    ''' from GetLookupListSortOrder or by description when that is empty. A validation failure
    ''' returns an empty list with Success False and the validation error.
    ''' </summary>
    Public Async Function TeacherContractLookupAsync(Optional Predicate As String = "",
                                              Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKTeacherContractModel))
        Dim SRC As New ServerLKModelListReplyContext(Of LKTeacherContractModel)
        Dim ROC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblTeacherContract"
        If UseMasterDatabase Then TableName &= "Master"

        If ROC.Success Then
            Dim SQL As String = ""
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then SortOrder = "order by " & TableName & ".TeacherContractDsc"

            SQL = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                SQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
                ' RecordDeleted filter. With Predicate "Archive = 0" the query becomes Select *
                ' from tblTeacherContract where (Archive = 0) and tblTeacherContract.RecordDeleted
                ' = 0 order by tblTeacherContract.TeacherContractDsc.
                SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
            End If

            Using dbcmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    dbcmd.CommandType = CommandType.Text

                    ' A read error leaves any rows already added in ModelList, but Success is set
                    ' False.
                    Using sdr As SqliteDataReader = Await dbcmd.ExecuteReaderAsync
                        Do While sdr.Read
                            SRC.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    SRC.Success = False
                    SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbcmd)
                End Try
            End Using

        Else
            SRC.Success = False
            SRC.ErrorContext = ROC.ErrorContext
        End If

        Return SRC

    End Function

    ''' <summary>
    ''' Fetches one unmarked row by key. The primary key allows at most one match, and when none
    ''' matches, Model is left unset while Success is not changed, so callers must check Model as
    ''' well as Success.
    ''' </summary>
    Public Async Function TeacherContractLookupItemAsync(ID As Guid,
                                                     Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKTeacherContractModel))
        Dim ROC As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ROC.Success = False Then Return New ServerLKModelReplyContext(Of LKTeacherContractModel) With {.Success = False, .ErrorContext = ROC.ErrorContext}
        Dim TableName As String = "tblTeacherContract"
        If UseMasterDatabase Then TableName &= "Master"

        Dim SRC As New ServerLKModelReplyContext(Of LKTeacherContractModel)

        ' The key is written into the SQL as the Guid's default text form in quotes, which matches
        ' how the sync methods store it.
        Using dbcmd As SqliteCommand = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where TeacherContract = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString),
                                                         LocalDatabase.LocalDatabaseConnection)
            Try
                dbcmd.CommandType = CommandType.Text

                Using sdr As SqliteDataReader = Await dbcmd.ExecuteReaderAsync
                    Do While sdr.Read
                        SRC.Model = ReadLookup(sdr)
                    Loop
                End Using
            Catch ex As Exception
                SRC.Success = False
                SRC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                SRC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(dbcmd)
            End Try
        End Using

        Return SRC


    End Function
#End Region


End Class
