' Keeps a local SQLite genre table in step with a remote API and gives lookup, upsert and delete
' access to it. Every local routine picks "tblGenre" or "tblGenreMaster" from the inherited
' UseMasterDatabase flag, so one instance always works against one table. ValidateLocalTable is
' the step that makes sure that table exists at the expected version before the other local
' routines read or write it. The sync routines take a RecordInSync flag. When it is True, rows are
' written or removed as already matching the server. When it is False, rows are stamped or flagged
' so that a later synchronisation pushes them. The API-1.5 regions forward to generic base-class
' calls with the "Genre" resource name.
Imports System.Reflection
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Extensions
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports System.Text.Json.Serialization
Imports System.Data.Common
Imports System.Runtime.CompilerServices

Public Class GenreProxy
    Inherits TortenixBaseProxy
    Public Sub New()
        MyBase.New
    End Sub
    ''' <summary>
    ''' The API-key overload defaults UseUnauthorisedAPIService to True, while the Boolean-only
    ''' overload below defaults it to False, so the two constructors differ when the flag is
    ''' omitted.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
        MyBase.APIKey = APIKey
    End Sub
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
    End Sub
#Region " Local Database - Table Management "
    ''' <summary>
    ''' Returns a reply whose ReplyObject is True when the table already existed at TargetVersion,
    ''' and False when it had to be (re)built here; Success is False if any step failed.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim rvalue As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TargetDBTable As String = "tblGenre"
        If Me.UseMasterDatabase = True Then TargetDBTable = TargetDBTable & "Master"
        'Now lets check the existing database
        Using dbConn As New DatabaseConnection()
            ' Raising this number forces every existing local copy to be dropped and recreated on
            ' the next call, because any stored version other than this one fails the up-to-date
            ' test below.
            Dim TargetVersion As Integer = 1
            Dim vxersionCheck As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TargetDBTable, dbConn.Connection)
            ' A failed version lookup is passed back as a Boolean reply carrying False, and no
            ' create SQL is run on this path.
            If vxersionCheck.Success = False Then
                'This procedure or function is called if no table info could be found (Thus the table should be created).
                Return vxersionCheck.AsServerObjectReplyContext(Of Boolean)(False)
            End If
            Dim tableCheck As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TargetDBTable, dbConn.Connection)
            If tableCheck.Success = False Then
                'This procedure or function failed to load the information for this table.
                Return tableCheck
            End If
            If vxersionCheck.ReplyObject = TargetVersion AndAlso tableCheck.ReplyObject = True Then
                'This Table Already Exists and is upto date.
                Return rvalue
            End If
            'Now Lets Run The Create table SQL (First Delete existing table if requried.
            'If the TableExists Call is successful GetLocalObjectVersionNo will also succeed.
            If tableCheck.ReplyObject = True Then
                Dim tablereply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TargetDBTable & "", dbConn.Connection)
                If tablereply.Success = False Then
                    rvalue.Success = False
                    rvalue.ErrorContext = tablereply.ErrorContext
                    Return rvalue
                End If
            End If
            ' The model supplies the create script as a list of statements; they run in order and
            ' the first failure stops the loop and is returned.
            Dim sqlList As List(Of String) = GenreModel.GetCreateSQLite(Me.UseMasterDatabase)
            For Each sql As String In sqlList
                Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, dbConn.Connection)
                If createReply.Success = False Then
                    rvalue.Success = False
                    rvalue.ErrorContext = createReply.ErrorContext
                    Return rvalue
                End If
            Next
            ' Reaching here means the table was created or recreated, which callers can tell apart
            ' from the already-current case by the False payload.
            rvalue.ReplyObject = False
        End Using
        Return rvalue
    End Function
#End Region
#Region " Local Database - Lookup Routines "
    ''' <summary>
    ''' Reads the specific data record (at the SQLDataReader's current position). This record set must include the fields: "Genre","GenreDsc","Position","Archive","ModifiedDateTime".
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKGenreModel
        ' Genre is stored as text (the sync routines write Guid.ToString), so it is parsed back
        ' into a Guid here; a non-GUID value in that column makes Guid.Parse throw, which
        ' GenreLookupAsync reports as an error reply.
        Dim rvalue As New LKGenreModel
        rvalue.Genre = Guid.Parse(sdr("Genre"))
        rvalue.GenreDsc = sdr("GenreDsc")
        rvalue.Position = sdr("Position")
        rvalue.Archive = sdr("Archive")
        Return rvalue
    End Function
    ''' <summary>
    ''' Returns the bare select with no where or order clause, so callers append their own filter;
    ''' GenreLookupAsync relies on this to add its "where" text.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TargetDBTable As String = "tblGenre"
        If Me.UseMasterDatabase = True Then TargetDBTable = TargetDBTable & "Master"
        Return "Select * from " & TargetDBTable & ""
    End Function
#End Region
#Region " Local Database - Update Routines "
    ''' <summary>
    ''' Upserts each model by first checking whether its Genre key exists, then running either the
    ''' update or the insert command; all three commands share one deferred transaction, so the
    ''' batch is committed together only if every row succeeds.
    ''' </summary>
    Public Async Function UpdateGenreListToSyncAsync(RecordInSync As Boolean, GenreModels As List(Of GenreModel)) As Task(Of ServerReplyContext)
        Dim rvalue As New ServerReplyContext
        Dim TargetDBTable As String = "tblGenre"
        If Me.UseMasterDatabase = True Then TargetDBTable = TargetDBTable & "Master"
        Using dbConn As New DatabaseConnection()
            Using sqlTran As SqliteTransaction = dbConn.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model, with their
                ' parameters cleared and re-added on each pass.
                Dim GetRowCheck As New SqliteCommand("Select [Genre] from " & TargetDBTable & " where Genre = @Genre", dbConn.Connection, sqlTran)
                GetRowCheck.CommandType = CommandType.Text
                Dim UpdateLocalRecord As New SqliteCommand("Update " & TargetDBTable & " Set [Genre] = @Genre,[GenreDsc] = @GenreDsc,[Position] = @Position,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Genre]= @Genre", dbConn.Connection, sqlTran)
                UpdateLocalRecord.CommandType = CommandType.Text
                Dim InsertLocalRow As New SqliteCommand("Insert into " & TargetDBTable & "([Genre],[GenreDsc],[Position],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Genre,@GenreDsc,@Position,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dbConn.Connection, sqlTran)
                InsertLocalRow.CommandType = CommandType.Text
                Try
                    For Each switchModel As GenreModel In GenreModels
                        'Here we write directly to the local database.
                        Dim RowExists As Boolean = False
                        ' Clearing first is needed because the same command object is reused
                        ' across loop iterations and AddWithValue would otherwise add duplicate
                        ' parameters.
                        GetRowCheck.Parameters.Clear()
                        GetRowCheck.Parameters.AddWithValue("@Genre", switchModel.Genre.ToString)
                        Try
                            ' Any row returned marks the key as present; the reader is only used
                            ' for this existence test.
                            Using sdr As SqliteDataReader = Await GetRowCheck.ExecuteReaderAsync()
                                While sdr.Read
                                    RowExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            rvalue.Success = False
                            rvalue.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            rvalue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(GetRowCheck)
                            ' Returning here skips sqlTran.Commit, so disposing the uncommitted
                            ' transaction rolls back every row already written in this batch.
                            Return rvalue
                        End Try
                        ' The update leaves RecordDeleted untouched, whereas a fresh insert always
                        ' starts with RecordDeleted = 0.
                        If RowExists = True Then
                            UpdateLocalRecord.Parameters.Clear()
                            Try
                                UpdateLocalRecord.Parameters.AddWithValue("@Genre", switchModel.Genre.ToString)
                                UpdateLocalRecord.Parameters.AddWithValue("@GenreDsc", switchModel.GenreDsc)
                                UpdateLocalRecord.Parameters.AddWithValue("@Position", switchModel.Position)
                                UpdateLocalRecord.Parameters.AddWithValue("@Archive", switchModel.Archive)
                                ' In-sync rows get a null ModifiedDateTime and a LastSyncDateTime
                                ' of now; otherwise ModifiedDateTime is set to now and the model's
                                ' own LastSyncDateTime is kept, which marks the row as locally
                                ' changed since its last sync.
                                If RecordInSync = True Then
                                    UpdateLocalRecord.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are stored as fixed-width "yyyy-MM-dd
                                    ' HH:mm:ss.fff" text in local time, so plain string comparison
                                    ' keeps chronological order.
                                    UpdateLocalRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    UpdateLocalRecord.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    UpdateLocalRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", switchModel.LastSyncDateTime))
                                End If
                                Await UpdateLocalRecord.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                rvalue.Success = False
                                rvalue.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                rvalue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateLocalRecord)
                                Return rvalue
                            End Try
                        Else
                            Try
                                InsertLocalRow.Parameters.Clear()
                                InsertLocalRow.Parameters.AddWithValue("@Genre", switchModel.Genre.ToString)
                                InsertLocalRow.Parameters.AddWithValue("@GenreDsc", switchModel.GenreDsc)
                                InsertLocalRow.Parameters.AddWithValue("@Position", switchModel.Position)
                                InsertLocalRow.Parameters.AddWithValue("@Archive", switchModel.Archive)
                                ' Same timestamp rule as the update branch, so a row looks the
                                ' same whether it was inserted or updated.
                                If RecordInSync = True Then
                                    InsertLocalRow.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    InsertLocalRow.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    InsertLocalRow.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    InsertLocalRow.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", switchModel.LastSyncDateTime))
                                End If
                                Await InsertLocalRow.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                rvalue.Success = False
                                rvalue.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                rvalue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertLocalRow)
                                Return rvalue
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    rvalue.Success = False
                    rvalue.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    rvalue.ErrorContext.AdditionalInformation = "Connection String : " & dbConn.Connection.ConnectionString
                    Return rvalue
                Finally
                    GetRowCheck.Dispose()
                    UpdateLocalRecord.Dispose()
                    InsertLocalRow.Dispose()
                End Try
                ' Only reached when every model was written, committing the whole batch at once.
                sqlTran.Commit()
            End Using
        End Using
        Return rvalue
    End Function
#End Region
#Region " Database Delete Methods "
    ''' <summary>
    ''' Removes one genre locally. When RecordInSync is True the row is hard-deleted; otherwise it
    ''' is only flagged with RecordDeleted = 1 so lookups hide it while the row stays for
    ''' synchronisation.
    ''' </summary>
    Public Async Function DeleteGenreToSyncAsync(RecordInSync As Boolean, Genre As Guid) As Task(Of ServerReplyContext)
        Dim rvalue As New ServerReplyContext
        Dim TargetDBTable As String = "tblGenre"
        If Me.UseMasterDatabase = True Then TargetDBTable = TargetDBTable & "Master"
        Using dbConn As New DatabaseConnection()
            Using sqlTran As SqliteTransaction = dbConn.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    'In this instance, we want to hard delete the record from the database.
                    Using DeleteLocalRow As New SqliteCommand("Delete from " & TargetDBTable & " where [Genre] = @Genre", dbConn.Connection, sqlTran)
                        DeleteLocalRow.CommandType = CommandType.Text
                        Try
                            DeleteLocalRow.Parameters.AddWithValue("@Genre", Genre.ToString)
                            Await DeleteLocalRow.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' The error is stored in the reply without returning, so control still
                            ' reaches Commit below.
                            rvalue.Success = False
                            rvalue.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            rvalue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteLocalRow)
                        End Try
                    End Using
                    'This code block hard deletes the genre record from the local data table.
                Else
                    'This code block marks the record deleted which will ensures that it is pushed through to the server during synchronisation.
                    Using DeleteLocalRow As New SqliteCommand("Update " & TargetDBTable & " Set RecordDeleted = 1 where [Genre] = @Genre", dbConn.Connection, sqlTran)
                        DeleteLocalRow.CommandType = CommandType.Text
                        Try
                            DeleteLocalRow.Parameters.AddWithValue("@Genre", Genre.ToString)
                            Await DeleteLocalRow.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rvalue.Success = False
                            rvalue.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            rvalue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteLocalRow)
                        End Try
                    End Using
                End If
                sqlTran.Commit()
            End Using
        End Using
        Return rvalue
    End Function
    ''' <summary>
    ''' List form of DeleteGenreToSyncAsync. It builds one IN clause instead of running one command
    ''' per key, and the same hard-delete or flag choice applies to every Guid.
    ''' </summary>
    Public Async Function DeleteGenreListToSyncAsync(RecordInSync As Boolean, syncGenreGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim rvalue As New ServerReplyContext
        Dim TargetDBTable As String = "tblGenre"
        If Me.UseMasterDatabase = True Then TargetDBTable = TargetDBTable & "Master"
        Dim deleteList As String = ""
        ' Each Guid is quoted and comma-joined, so two keys give "'g1','g2'" and one key gives
        ' "'g1'". The values are inserted into the SQL text rather than passed as parameters.
        For Each switchGuid As Guid In syncGenreGuids
            If deleteList <> "" Then
                deleteList = deleteList & ","
            End If
            deleteList = deleteList & "'" & switchGuid.ToString & "'"
        Next
        Using dbConn As New DatabaseConnection()
            Using sqlTran As SqliteTransaction = dbConn.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    'In this instance, we want to hard delete the record from the database.
                    Dim DeleteLocalRow As New SqliteCommand("Delete from " & TargetDBTable & " where [Genre] In (" & deleteList & ")", dbConn.Connection, sqlTran)
                    DeleteLocalRow.CommandType = CommandType.Text
                    Try
                        Await DeleteLocalRow.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rvalue.Success = False
                        rvalue.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        rvalue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteLocalRow)
                    Finally
                        DeleteLocalRow.Dispose()
                    End Try
                    'This code block hard deletes the genre records from the local data table.
                Else
                    'This code block marks the record deleted which will ensures that it is pushed through to the server during synchronisation.
                    Dim DeleteLocalRow As New SqliteCommand("Update " & TargetDBTable & " Set RecordDeleted = 1 where [Genre] In (" & deleteList & ")", dbConn.Connection, sqlTran)
                    DeleteLocalRow.CommandType = CommandType.Text
                    Try
                        Await DeleteLocalRow.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        rvalue.Success = False
                        rvalue.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    Finally
                        DeleteLocalRow.Dispose()
                    End Try
                End If
                ' Commit runs whether or not the command failed, because the catch blocks above do
                ' not return.
                sqlTran.Commit()
            End Using
        End Using
        Return rvalue
    End Function
#End Region
#Region " Database Lookup Methods & Classes "
    ''' <summary>
    ''' Predicate is raw SQL that is placed in parentheses and ANDed with the RecordDeleted filter.
    ''' With no predicate and no configured sort on the master table, the query becomes "Select *
    ''' from tblGenreMaster where tblGenreMaster.RecordDeleted = 0 order by
    ''' tblGenreMaster.GenreDsc".
    ''' </summary>
    Public Async Function GenreLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKGenreModel))
        Dim rvalue As New ServerLKModelListReplyContext(Of LKGenreModel)
        Dim LKModelList As New List(Of LKGenreModel)
        Dim TargetDBTable As String = "tblGenre"
        If Me.UseMasterDatabase = True Then TargetDBTable = TargetDBTable & "Master"
        Dim SQLWhere As String = ""
        ' An empty sort order from the base class falls back to sorting by description; a
        ' non-empty value is appended verbatim after the where clause.
        Dim SortOrder As String = Me.GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & TargetDBTable & ".GenreDsc"
        SQLWhere = LookupSQL()
        If Predicate = "" Then
            SQLWhere = SQLWhere & " where " & TargetDBTable & ".RecordDeleted = 0 " & SortOrder
        Else
            SQLWhere = SQLWhere & " where (" & Predicate & ") and " & TargetDBTable & ".RecordDeleted = 0 " & SortOrder
        End If
        Using dbConn As New DatabaseConnection()
            Using cmd As New SqliteCommand(SQLWhere, dbConn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                        While sdr.Read
                            LKModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is only assigned after the reader finishes, so on failure the
                    ' reply carries the error context and no partial list.
                    rvalue.ModelList = LKModelList
                Catch ex As Exception
                    rvalue.Success = False
                    rvalue.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    rvalue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return rvalue
    End Function
    Public Async Function GenreLookupItemAsync(Genre As Guid) As Task(Of ServerLKModelReplyContext(Of LKGenreModel))
        Dim rvalue As New ServerLKModelReplyContext(Of LKGenreModel)
        Dim TargetDBTable As String = If(Me.UseMasterDatabase = True, "tblGenreMaster", "tblGenre")
        ' Reuses the list lookup with a key predicate such as tblGenre.Genre = '<guid>'. This
        ' compares the text form produced by Guid formatting with the text stored by the sync
        ' routines, and deleted-flagged rows are excluded.
        Dim lookupList As ServerLKModelListReplyContext(Of LKGenreModel) = Await GenreLookupAsync(String.Format(TargetDBTable & ".Genre = '{0}'", Genre))
        If lookupList.Success Then
            ' FirstOrDefault yields Nothing when no live row matches, so a successful reply can
            ' still carry no model.
            rvalue.Model = lookupList.ModelList.FirstOrDefault
        Else
            rvalue.SetError(lookupList.ErrorContext, "")
        End If
        Return rvalue
    End Function
#End Region
#Region " Client Server ORM Methods (API-1.5) "
    Public Async Function GetGenreModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of GenreModel))
        ' Boolean formats as "True" or "False", so the defaults produce
        ' "IncludeArchive=False&Offset=0&Take=10000".
        Dim QRY As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of GenreModel)("Genre/GetGenreModelList", QRY).ConfigureAwait(False)
    End Function
    Public Async Function GetGenreModelAsync(Genre As Guid) As Task(Of ServerModelReplyContext(Of GenreModel))
        Dim QRY As String = String.Format("Genre={0}", Genre)
        Return Await GetModelAsync(Of GenreModel)("Genre", QRY).ConfigureAwait(False)
    End Function
    Public Async Function UpdateGenreModelAsync(GenreModel As GenreModel) As Task(Of ServerReplyContext)
        Dim rvalue As ServerReplyContext = Await UpdateModelAsync(Of GenreModel)("Genre", GenreModel).ConfigureAwait(False)
        ' Change tracking is reset only after the server accepts the update, so a failed call
        ' leaves the model still marked as changed for a retry.
        If rvalue.Success Then GenreModel.AcceptAllChanges()
        Return rvalue
    End Function
    ''' <summary>
    ''' An empty list returns a default reply without calling the server.
    ''' </summary>
    Public Async Function UpdateGenreModelListAsync(GenreModels As List(Of GenreModel)) As Task(Of ServerReplyContext)
        Dim rvalue As New ServerReplyContext
        If GenreModels.Count > 0 Then
            ' Only added, modified or deleted models are sent, yet on success AcceptAllChanges
            ' runs on every model in the input list, including unchanged ones.
            Dim listResult As ServerReplyContext = Await UpdateModelListAsync(Of GenreModel)("Genre", GenreModels.Where(Function(m As GenreModel) m.IsAddedOrModified Or m.IsDeleted).ToList).ConfigureAwait(False)
            If listResult.Success Then
                For Each updatedModel As GenreModel In GenreModels
                    updatedModel.AcceptAllChanges()
                Next
            End If
            Return listResult
        End If
        Return rvalue
    End Function
#End Region
#Region " Client Server Sync Methods (API-1.5) "
    Public Async Function GetGenreToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of GenreModel))
        Return Await GetToSyncAsync(Of GenreModel)("Genre", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Single-record form that wraps the model in a one-item list, so it follows the same upsert,
    ''' timestamp and transaction rules as the list version.
    ''' </summary>
    Public Async Function UpdateGenreToSyncAsync(RecordInSync As Boolean, GenreModel As GenreModel) As Task(Of ServerReplyContext)
        Return Await Me.UpdateGenreListToSyncAsync(RecordInSync, New List(Of GenreModel) From {GenreModel})
    End Function
#End Region
End Class
