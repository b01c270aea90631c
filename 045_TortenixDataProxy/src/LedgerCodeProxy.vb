' Keeps a local SQLite table of ledger codes in step with the server and serves lookups from it.
' ValidateLocalTable runs first in every sync and lookup method: it builds or rebuilds
' tblLedgerCode, or tblLedgerCodeMaster when the master flag is set, whenever the version recorded
' in tblSyncTables is not 4, and remembers the name so later calls skip the check. Server reads
' and writes are handed to the generic GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync
' helpers. The sync handlers upsert or delete local rows, and RecordInSync chooses between
' stamping a row as synced and flagging it as a pending local change. Lookups read only rows whose
' RecordDeleted is 0 and map them through ReadLookup.
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Imports Newtonsoft.Json
''' <summary>
''' The master flag only switches the table name to the one with the "Master" suffix, so the two
''' tables are created, versioned and cached under separate names.
''' </summary>
Public Class LedgerCodeProxy
    Inherits TortenixBaseProxy
#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Runs the base constructor first, then stores the given key in APIKey.
    ''' </summary>
    Public Sub New(APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub
#End Region
#Region "Local Data Reader functions"
    ''' <summary>
    ''' Returns ReplyObject True when the table was already valid, and False when it has just been
    ''' created or rebuilt and is therefore empty. Success is False with the error copied when any
    ''' step fails. GetLedgerCodeToSyncAsync passes this flag on to GetToSyncAsync.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim ReplyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblLedgerCode"
        If UseMasterDatabase Then TableName &= "Master"
        ' Once a name is in ValidatedObjectList (added at the end of this block), later calls skip
        ' every check and return True.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' The schema version this code builds; it must match the literal 4 written into
            ' tblSyncTables in the insert and the update below.
            Dim LocalTableVersionNo As Int32 = 4
            ' A reply of -1 is treated below as meaning tblSyncTables has no row for this table
            ' yet.
            Dim LocalObjectVersionNo As ServerObjectReplyContext(Of Int32) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not LocalObjectVersionNo.Success Then
                ' Turns the Int32 error reply into a Boolean reply with ReplyObject False, keeping
                ' its error details.
                ReplyContext = LocalObjectVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return ReplyContext
            End If
            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If Not TableExists.Success Then
                ' TableExists is already a Boolean reply, so its failure can be returned as it is.
                Return TableExists
            End If
            ' Rebuilds when the version differs or the table is missing. For example, version 3
            ' with the table present leads to drop, create and an update of the row to 4. Version
            ' -1 with no table leads to create and an insert of a new row.
            If LocalObjectVersionNo.ReplyObject <> LocalTableVersionNo OrElse Not TableExists.ReplyObject Then
                If TableExists.ReplyObject Then
                    ' Dropping the table discards every local row; the False reply returned later
                    ' tells sync callers the copy is now empty.
                    Dim DropResults As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName)
                    If Not DropResults.Success Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = DropResults.ErrorContext
                        Return ReplyContext
                    End If
                End If
                ' LedgerCode is stored as the GUID's text and is the primary key. RecordDeleted
                ' marks a row as deleted without removing it. The sync handlers set
                ' ModifiedDateTime to null when a record is in sync and to the current time
                ' otherwise.
                Dim SQL As New StringBuilder
                SQL.AppendLine("CREATE TABLE " & TableName & "(")
                SQL.AppendLine("  [LedgerCode] [text]  Not NULL Primary Key, ")
                SQL.AppendLine("  [LedgerCodeDsc] [nvarchar]  Not NULL, ")
                SQL.AppendLine("  [LedgerCodeRef] [nvarchar]  Not NULL, ")
                SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CreateResults As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
                If Not CreateResults.Success Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = CreateResults.ErrorContext
                    Return ReplyContext
                End If
                ' With no existing tblSyncTables row an insert is needed, because an update would
                ' match nothing and the version would stay unrecorded.
                If LocalObjectVersionNo.ReplyObject = -1 Then
                    CreateResults = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',4)")
                    If Not CreateResults.Success Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = CreateResults.ErrorContext
                        Return ReplyContext
                    End If
                Else
                    CreateResults = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=4 where TableName = '" & TableName & "'")
                    If Not CreateResults.Success Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = CreateResults.ErrorContext
                        Return ReplyContext
                    End If
                End If
                ' Tells the caller the table is freshly created and holds no rows.
                ReplyContext.ReplyObject = False
            End If
            ' The name is cached only here, after every step has succeeded; an early error return
            ' leaves it out so the next call tries again.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return ReplyContext
    End Function
    ''' <summary>
    ''' Maps the current reader row to a lookup model. LedgerCode is read back from text with
    ''' Guid.Parse, so a stored value that is not a GUID throws, and the lookup methods' catch
    ''' blocks turn that into an error reply. The four columns must be present, which LookupSQL's
    ''' Select * provides.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKLedgerCodeModel
        Dim result As New LKLedgerCodeModel With {
                .LedgerCode = Guid.Parse(sdr("LedgerCode")),
                .LedgerCodeDsc = sdr("LedgerCodeDsc"),
                .LedgerCodeRef = sdr("LedgerCodeRef"),
                .Archive = sdr("Archive")
                }
        Return result
    End Function
    ''' <summary>
    ''' Returns only the base query with no clause; callers append their where and order by, which
    ''' name the same table.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim ARVTableName As String = "tblLedgerCode"
        If UseMasterDatabase Then ARVTableName &= "Master"
        Return "Select * from " & ARVTableName
    End Function
#End Region
#Region "Server data reader functions"
    ''' <summary>
    ''' Paging is passed as a query string, for example
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=50 for the first 50 rows.
    ''' </summary>
    Public Async Function GetLedgerCodeListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Int32, ByVal Take As Int32, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of LedgerCodeModel))
        Dim parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of LedgerCodeModel)("LedgerCode/GetLedgerCodeListAsync", parameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetLedgerCodeAsync(ByVal LedgerCode As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of LedgerCodeModel))
        ' The GUID is written in its default hyphenated form.
        Dim parameters As String = $"LedgerCode={LedgerCode}"
        Return Await GetAsync(Of LedgerCodeModel)("LedgerCode", parameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function UpdateLedgerCodeAsync(ByVal LedgerCodeModel As LedgerCodeModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Results As ServerReplyContext = Await UpdateAsync(Of LedgerCodeModel)("LedgerCode", LedgerCodeModel, UseMaster).ConfigureAwait(False)
        ' The model's changes are accepted only after a successful server update, so a failed call
        ' leaves the model as it was.
        If Results.Success Then LedgerCodeModel.AcceptAllChanges()
        Return Results
    End Function
#Region "Sync Handlers"
    Public Async Function GetLedgerCodeToSyncAsync(ByVal LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncLedgerCodeModel))
        ' The table must exist before GetToSyncAsync runs; its ReplyObject (False for a new table)
        ' is passed along with the last sync time and the paging values.
        Dim ValidateLocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateLocalTableReply.Success Then
            Dim ErrorReplyContext As New ServerLKModelListReplyContext(Of syncLedgerCodeModel)
            ' Wraps the validation error in the list reply type that this method returns.
            ErrorReplyContext.SetError(ValidateLocalTableReply.ErrorContext, "")
            Return ErrorReplyContext
        End If
        Return Await GetToSyncAsync(Of syncLedgerCodeModel)("LedgerCode", ValidateLocalTableReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    End Function

    Public Async Function UpdateLedgerCodeToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncLedgerCodeModel As syncLedgerCodeModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Sends a single record through the list version as a one-item list, so both follow the
        ' same upsert rules.
        Return Await UpdateLedgerCodeListToSyncAsync(RecordInSync, New List(Of syncLedgerCodeModel) From {syncLedgerCodeModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model: a select by LedgerCode decides between update and insert. The three
    ''' commands are built once and reused, with their parameters cleared for each model. With
    ''' RecordInSync, ModifiedDateTime is null and LastSyncDateTime is now. Otherwise
    ''' ModifiedDateTime is now and the model's own LastSyncDateTime is kept. An empty list returns
    ''' success with nothing written.
    ''' </summary>
    Public Async Function UpdateLedgerCodeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncLedgerCodeModels As List(Of syncLedgerCodeModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateLocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateLocalTableReply.Success Then
            Return ValidateLocalTableReply.ToServerReplyContext
        End If
        Dim TableName As String = "tblLedgerCode"
        If UseMasterDatabase Then TableName &= "Master"
        ' The table name comes only from the fixed literals above; the key value is bound as a
        ' parameter.
        Dim SelectCMD As New SqliteCommand("Select [LedgerCode] from " & TableName & " where LedgerCode = @LedgerCode", LocalDatabase.LocalDatabaseConnection)
        SelectCMD.CommandType = CommandType.Text
        Dim UpdateCMD As New SqliteCommand("Update " & TableName & " Set [LedgerCode] = @LedgerCode,[LedgerCodeDsc] = @LedgerCodeDsc,[LedgerCodeRef] = @LedgerCodeRef,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [LedgerCode]= @LedgerCode", LocalDatabase.LocalDatabaseConnection)
        UpdateCMD.CommandType = CommandType.Text
        Dim InsertCMD As New SqliteCommand("Insert into " & TableName & "([LedgerCode],[LedgerCodeDsc],[LedgerCodeRef],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@LedgerCode,@LedgerCodeDsc,@LedgerCodeRef,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCMD.CommandType = CommandType.Text
        Dim ReplyContext As New ServerReplyContext
        Try
            For Each syncModel As syncLedgerCodeModel In syncLedgerCodeModels
                Dim RecordExist As Boolean = False
                ' In a new database no rows can exist yet, so the select is skipped and every
                ' model is inserted.
                If LocalDatabase.IsNewDatabase Then
                    RecordExist = False
                Else
                    SelectCMD.Parameters.Clear()
                    SelectCMD.Parameters.AddWithValue("@LedgerCode", syncModel.LedgerCode.ToString)
                    Try
                        ' The record counts as existing if the select returns any row at all.
                        Using sdr As SqliteDataReader = Await SelectCMD.ExecuteReaderAsync
                            While sdr.Read
                                RecordExist = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed select returns at once, and rows already written for earlier
                        ' models in the list stay written.
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCMD)
                        Return ReplyContext
                    End Try
                End If
                If RecordExist Then
                    UpdateCMD.Parameters.Clear()
                    UpdateCMD.Parameters.AddWithValue("@LedgerCode", syncModel.LedgerCode.ToString)
                    UpdateCMD.Parameters.AddWithValue("@LedgerCodeDsc", syncModel.LedgerCodeDsc)
                    UpdateCMD.Parameters.AddWithValue("@LedgerCodeRef", syncModel.LedgerCodeRef)
                    UpdateCMD.Parameters.AddWithValue("@Archive", syncModel.Archive)
                    If RecordInSync Then
                        UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        ' Times are written to the minute with "yyyy-MM-dd HH:mm", so a time of
                        ' 14:05:59 is stored as its date followed by 14:05 and the seconds are
                        ' dropped.
                        UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                    Else
                        ' A record not yet in sync is stamped as locally modified now, while its
                        ' previous sync time comes from the model.
                        UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncModel.LastSyncDateTime))
                    End If
                    Try
                        Await UpdateCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCMD)
                        Return ReplyContext
                    End Try
                Else
                    ' The insert SQL always sets RecordDeleted to 0, so a newly inserted row
                    ' appears in lookups at once.
                    InsertCMD.Parameters.Clear()
                    InsertCMD.Parameters.AddWithValue("@LedgerCode", syncModel.LedgerCode.ToString)
                    InsertCMD.Parameters.AddWithValue("@LedgerCodeDsc", syncModel.LedgerCodeDsc)
                    InsertCMD.Parameters.AddWithValue("@LedgerCodeRef", syncModel.LedgerCodeRef)
                    InsertCMD.Parameters.AddWithValue("@Archive", syncModel.Archive)
                    If RecordInSync Then
                        InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                    Else
                        InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncModel.LastSyncDateTime))
                    End If
                    Try
                        Await InsertCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCMD)
                        ' Leaves the loop so the remaining models are not processed, and the error
                        ' reply is returned after Finally.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches any failure outside the per-command handlers and records the connection
            ' string to help with diagnosis.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Finally runs on every exit path, including the early Returns inside the loop, so all
            ' three commands are disposed.
            SelectCMD.Dispose()
            UpdateCMD.Dispose()
            InsertCMD.Dispose()
        End Try
        Return ReplyContext
    End Function

    ''' <summary>
    ''' With RecordInSync the row is removed. Otherwise RecordDeleted is set to 1, which keeps the
    ''' row but hides it from both lookups because they filter on RecordDeleted = 0. A GUID that
    ''' matches no row changes nothing and still returns success.
    ''' </summary>
    Public Async Function DeleteLedgerCodeToSyncAsync(ByVal RecordInSync As Boolean, ByVal LedgerCode As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateLocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateLocalTableReply.Success Then
            Return ValidateLocalTableReply.ToServerReplyContext
        End If
        Dim TableName As String = "tblLedgerCode"
        If UseMasterDatabase Then TableName &= "Master"
        Dim ReturnValue As New ServerReplyContext
        If RecordInSync Then
            Using CMD As New SqliteCommand("Delete from " & TableName & " where [LedgerCode] = @LedgerCode", LocalDatabase.LocalDatabaseConnection)
                CMD.CommandType = CommandType.Text
                Try
                    CMD.Parameters.AddWithValue("@LedgerCode", LedgerCode.ToString)
                    Await CMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReturnValue.Success = False
                    ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                End Try
            End Using
        Else
            Using CMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [LedgerCode] = @LedgerCode", LocalDatabase.LocalDatabaseConnection)
                CMD.CommandType = CommandType.Text
                Try
                    CMD.Parameters.AddWithValue("@LedgerCode", LedgerCode.ToString)
                    Await CMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReturnValue.Success = False
                    ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                End Try
            End Using
        End If
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Same two paths as the single delete, but applied to all given GUIDs in one statement that
    ''' uses an IN list.
    ''' </summary>
    Public Async Function DeleteLedgerCodeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncLedgerCodeGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateLocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateLocalTableReply.Success Then
            Return ValidateLocalTableReply.ToServerReplyContext
        End If
        Dim TableName As String = "tblLedgerCode"
        If UseMasterDatabase Then TableName &= "Master"
        Dim Guids As String = ""
        ' Builds the IN list text; for two GUIDs a and b this gives 'a','b'.
        For Each LedgerCode As Guid In syncLedgerCodeGuids
            ' A comma goes before each item except the first, so the list has no leading or
            ' trailing comma.
            If Not Guids = "" Then Guids &= ","
            ' Each GUID uses the same default text form the sync handlers store, so the text
            ' comparison in SQL matches.
            Guids &= "'" & LedgerCode.ToString & "'"
        Next
        Dim ReturnValue As New ServerReplyContext
        If RecordInSync Then
            Using CMD As New SqliteCommand("Delete from " & TableName & " where [LedgerCode] In (" & Guids & ")", LocalDatabase.LocalDatabaseConnection)
                CMD.CommandType = CommandType.Text
                Try
                    Await CMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReturnValue.Success = False
                    ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                End Try
            End Using
        Else
            Using CMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [LedgerCode] In (" & Guids & ")", LocalDatabase.LocalDatabaseConnection)
                CMD.CommandType = CommandType.Text
                Try
                    Await CMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReturnValue.Success = False
                    ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                End Try
            End Using
        End If
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Predicate is raw SQL inserted unchanged into the where clause. For example, "Archive = 0"
    ''' gives Select * from tblLedgerCode where (Archive = 0) and tblLedgerCode.RecordDeleted = 0
    ''' order by tblLedgerCode.LedgerCodeDsc. When no rows match, the reply has an empty ModelList
    ''' and keeps its default Success.
    ''' </summary>
    Public Async Function LedgerCodeLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKLedgerCodeModel))
        Dim LookupReplyContext As New ServerLKModelListReplyContext(Of LKLedgerCodeModel)
        Dim ValidateLocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblLedgerCode"
        If UseMasterDatabase Then TableName &= "Master"
        If ValidateLocalTableReply.Success Then
            Dim SQL As String = ""
            Dim OrderBy As String = GetLookupListSortOrder()
            ' The value is appended as it is, so a non-empty sort order must contain its own
            ' "order by" keyword, as the default does.
            If OrderBy = "" Then OrderBy = "order by " & TableName & ".LedgerCodeDsc"
            SQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQL &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
            Else
                ' The parentheses keep an OR inside the predicate from bypassing the RecordDeleted
                ' filter.
                SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
            End If
            Using CMD As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    CMD.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await CMD.ExecuteReaderAsync
                        While sdr.Read
                            LookupReplyContext.ModelList.Add(LedgerCodeProxy.ReadLookup(sdr))
                        End While
                    End Using
                    Return LookupReplyContext
                Catch ex As Exception
                    LookupReplyContext.Success = False
                    LookupReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                    LookupReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                    Return LookupReplyContext
                End Try
            End Using
        Else
            ' A failed validation copies its error into the reply, and the query is not run.
            LookupReplyContext.Success = False
            LookupReplyContext.ErrorContext = ValidateLocalTableReply.ErrorContext
        End If
        Return LookupReplyContext
    End Function
    ''' <summary>
    ''' Reads one non-deleted row by GUID. When no row matches, Model keeps whatever value the reply
    ''' was created with, and no error is set.
    ''' </summary>
    Public Async Function LedgerCodeLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKLedgerCodeModel))
        Dim ValidateLocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateLocalTableReply.Success Then
            Return New ServerLKModelReplyContext(Of LKLedgerCodeModel) With {.Success = False, .ErrorContext = ValidateLocalTableReply.ErrorContext}
        End If
        Dim TableName As String = "tblLedgerCode"
        If UseMasterDatabase Then TableName &= "Master"
        Dim LookupReplyContext As New ServerLKModelReplyContext(Of LKLedgerCodeModel)
        ' The table name is joined into the text first, and String.Format then puts the GUID's
        ' default text form in place of {0}.
        Using CMD As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where LedgerCode = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                CMD.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await CMD.ExecuteReaderAsync
                    While sdr.Read
                        ' LedgerCode is the primary key, so at most one row can match and the loop
                        ' sets Model once at most.
                        LookupReplyContext.Model = LedgerCodeProxy.ReadLookup(sdr)
                    End While
                End Using
                Return LookupReplyContext
            Catch ex As Exception
                LookupReplyContext.Success = False
                LookupReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
                LookupReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                Return LookupReplyContext
            End Try
        End Using
    End Function
#End Region
#End Region
End Class
