' Keeps a local SQLite table of business types in step with a remote service, and forwards list,
' get and update calls for the same records to helpers on TortenixBaseProxy. Each method that
' touches the local table first calls ValidateLocalTable, which builds the table and its row in
' tblSyncTables when needed. It records the table name in LocalDatabase.ValidatedObjectList so
' later calls skip that work. The sync methods then upsert, delete or flag rows, and the lookup
' methods read the rows not flagged as deleted through ReadLookup. Passing UseMasterDatabase
' switches every local statement to the table with "Master" appended.
Imports System.Reflection
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Public Class BusinessTypeProxy
	Inherits TortenixBaseProxy
	''' <summary>
	''' Leaves APIKey unset on the base proxy.
	''' </summary>
	Sub New()

	End Sub
	''' <summary>
	''' Stores the key on the inherited APIKey property for later requests.
	''' </summary>
	Sub New(APIKey As String)
		Me.APIKey = APIKey
	End Sub
	''' <summary>
	''' Ensures the local table exists at CurrentVersion. ReplyObject is True when the table was
	''' already usable or had been validated before. It is False when the table was just created or
	''' rebuilt, which means it holds no rows.
	''' </summary>
	Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim RV As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The same name rule is repeated in every local-table method below, so a rename must be
        ' made in all of them.
        Dim TableName As String = "tblBusinessType" : If UseMasterDatabase Then TableName += "Master"

        ' Validation runs once per table name while the name stays in ValidatedObjectList; after
        ' that the method returns True at once.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' Changing the columns below requires raising this number; otherwise an existing table
            ' already recorded at version 1 is kept unchanged.
            Dim CurrentVersion As Integer = 1

            ' Reads the version recorded in tblSyncTables. The code below treats -1 as "no row
            ' yet" and inserts a row in that case instead of updating.
            Dim SyncReply = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not SyncReply.Success Then
                RV = SyncReply.asServerObjectReplyContext(False)
                Return RV
            End If
            Dim TableExists = LocalDatabase.TableExists(TableName)
            ' A failed existence check is returned as is, and the name is not cached, so the next
            ' call tries again.
            If Not TableExists.Success Then Return TableExists

            ' Example: stored version 0 with the table present means drop, create and update the
            ' version row to 1. Stored -1 with no table means create and insert the version row.
            If SyncReply.ReplyObject <> CurrentVersion OrElse Not TableExists.ReplyObject Then
                If TableExists.ReplyObject Then
                    ' Dropping discards every local row; the caller learns of this through the
                    ' False reply set further down.
                    Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not DropReply.Success Then
                        RV.Success = False
                        RV.ErrorContext = DropReply.ErrorContext
                        Return RV
                    End If
                End If
                ' BusinessType holds the Guid as text and is the primary key. RecordDeleted is the
                ' flag that lookups filter on. ModifiedDateTime and LastSyncDateTime are filled by
                ' the sync writes below.
                Dim TableSQL As New Text.StringBuilder
                TableSQL.AppendLine("CREATE TABLE " & TableName & "(")
                TableSQL.AppendLine("  [BusinessType] [text]  Not NULL Primary Key, ")
                TableSQL.AppendLine("  [BusinessTypeDsc] [nvarchar]  Not NULL, ")
                TableSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                TableSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                TableSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                TableSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CreateReply = LocalDatabase.ExecuteLocalSQL(TableSQL.ToString)
                If Not CreateReply.Success Then
                    RV.Success = False
                    RV.ErrorContext = CreateReply.ErrorContext
                    Return RV
                End If
                ' Insert when no version row exists, otherwise update it, so tblSyncTables keeps
                ' one row per table name.
                If SyncReply.ReplyObject = -1 Then
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & CurrentVersion.ToString & ")")
                    If Not CreateReply.Success Then
                        RV.Success = False
                        RV.ErrorContext = CreateReply.ErrorContext
                        Return RV
                    End If
                Else
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentVersion.ToString & " where TableName = '" & TableName & "'")
                    If Not CreateReply.Success Then
                        RV.Success = False
                        RV.ErrorContext = CreateReply.ErrorContext
                        Return RV
                    End If
                End If
                ' Signals a freshly built, empty table to callers such as
                ' GetBusinessTypeToSyncAsync.
                RV.ReplyObject = False
            End If
            ' Reached only when no step failed, because each failure returns early; a failed
            ' validation is therefore retried on the next call.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return RV
    End Function
    ''' <summary>
    ''' Maps one lookup row to LKBusinessTypeModel. The stored text key is parsed back into a Guid,
    ''' so a malformed key throws, and the caller's Catch turns that into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKBusinessTypeModel
        Dim RV As New LKBusinessTypeModel With {
            .BusinessType = Guid.Parse(sdr("BusinessType")),
            .BusinessTypeDsc = sdr("BusinessTypeDsc"),
            .Archive = sdr("Archive")
        }
        Return RV
    End Function
    ''' <summary>
    ''' Returns the bare select without a where clause; the lookup methods append their own filter
    ''' and sort.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblBusinessType" : If UseMasterDatabase Then TableName += "Master"
        Return "Select * from " & TableName & ""
    End Function
    ''' <summary>
    ''' Parameters are built by interpolation, e.g. IncludeArchive=True, Offset=0, Take=50 gives
    ''' "IncludeArchive=True&amp;Offset=0&amp;Take=50", and the base GetListAsync sends them to the
    ''' named endpoint.
    ''' </summary>
    Public Async Function GetBusinessTypeListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of BusinessTypeModel))
        Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of BusinessTypeModel)("BusinessType/GetBusinessTypeListAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetBusinessTypeAsync(BusinessType As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of BusinessTypeModel))
        Dim Parameters As String = $"BusinessType={BusinessType}"
        Return Await GetAsync(Of BusinessTypeModel)("BusinessType", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' AcceptAllChanges is called only on success, so a failed update leaves the model's pending
    ''' changes in place for a retry.
    ''' </summary>
    Public Async Function UpdateBusinessTypeAsync(BusinessTypeModel As BusinessTypeModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim RV As ServerReplyContext = Await UpdateAsync(Of BusinessTypeModel)("BusinessType", BusinessTypeModel, UseMaster).ConfigureAwait(False)
        If RV.Success Then BusinessTypeModel.AcceptAllChanges()
        Return RV
    End Function
    ''' <summary>
    ''' Validates the local table before asking the base class for records to sync. The validation
    ''' flag is passed on, so the base call knows whether the table had just been rebuilt empty.
    ''' </summary>
    Public Async Function GetBusinessTypeToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncBusinessTypeModel))

        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then
            Dim RV As New ServerLKModelListReplyContext(Of syncBusinessTypeModel)
            RV.SetError(ValidateReply.ErrorContext, "")
            Return RV
        End If
        Return Await GetToSyncAsync(Of syncBusinessTypeModel)("BusinessType", ValidateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    End Function
    Public Async Function UpdateBusinessTypeToSyncAsync(RecordInSync As Boolean, syncBusinessTypeModel As syncBusinessTypeModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so the list method does all of the work.
        Return Await UpdateBusinessTypeListToSyncAsync(RecordInSync, New List(Of syncBusinessTypeModel) From {syncBusinessTypeModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model by key. The three commands are built once, reused with cleared parameters
    ''' for every item, and disposed in Finally on every exit path.
    ''' </summary>
    Public Async Function UpdateBusinessTypeListToSyncAsync(RecordInSync As Boolean, syncBusinessTypeModels As List(Of syncBusinessTypeModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim RV As New ServerReplyContext
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then Return ValidateReply.ToServerReplyContext
        Dim TableName As String = "tblBusinessType" : If UseMasterDatabase Then TableName += "Master"
        Dim SelectCMD As New SqliteCommand("Select [BusinessType] from " & TableName & " where BusinessType = @BusinessType", LocalDatabase.LocalDatabaseConnection)
        SelectCMD.CommandType = CommandType.Text
        Dim UpdateCMD As New SqliteCommand("Update " & TableName & " Set [BusinessType] = @BusinessType,[BusinessTypeDsc] = @BusinessTypeDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [BusinessType]= @BusinessType", LocalDatabase.LocalDatabaseConnection)
        UpdateCMD.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted 0. The update statement above does not touch
        ' that column, so a row already flagged as deleted stays flagged.
        Dim InsertCMD As New SqliteCommand("Insert into " & TableName & "([BusinessType],[BusinessTypeDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@BusinessType,@BusinessTypeDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCMD.CommandType = CommandType.Text
        Try
            For Each syncBusinessType In syncBusinessTypeModels
                Dim RecordAlreadyExists As Boolean = False
                ' On a new database every item is inserted without a lookup, since no earlier rows
                ' can exist there.
                If Not LocalDatabase.IsNewDatabase Then
                    SelectCMD.Parameters.Clear()
                    SelectCMD.Parameters.AddWithValue("@BusinessType", syncBusinessType.BusinessType.ToString)
                    Try
                        ' Any returned row marks the key as present; the primary key allows at
                        ' most one.
                        Using Reader As SqliteDataReader = Await SelectCMD.ExecuteReaderAsync
                            While Reader.Read
                                RecordAlreadyExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        RV.Success = False
                        RV.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod().ToString())
                        RV.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCMD)
                        Return RV
                    End Try
                End If
                If RecordAlreadyExists Then
                    UpdateCMD.Parameters.Clear()
                    Try
                        UpdateCMD.Parameters.AddWithValue("@BusinessType", syncBusinessType.BusinessType.ToString)
                        UpdateCMD.Parameters.AddWithValue("@BusinessTypeDsc", syncBusinessType.BusinessTypeDsc)
                        UpdateCMD.Parameters.AddWithValue("@Archive", syncBusinessType.Archive)
                        ' Example: a record written in sync gets ModifiedDateTime null and
                        ' LastSyncDateTime set to the current local time to the minute. A local
                        ' change instead gets ModifiedDateTime set to now and keeps the model's
                        ' own LastSyncDateTime.
                        If RecordInSync Then
                            UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        Else
                            UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{syncBusinessType.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        Await UpdateCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        RV.Success = False
                        RV.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod().ToString())
                        RV.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCMD)
                        Return RV
                    End Try
                Else
                    Try
                        InsertCMD.Parameters.Clear()
                        InsertCMD.Parameters.AddWithValue("@BusinessType", syncBusinessType.BusinessType.ToString)
                        InsertCMD.Parameters.AddWithValue("@BusinessTypeDsc", syncBusinessType.BusinessTypeDsc)
                        InsertCMD.Parameters.AddWithValue("@Archive", syncBusinessType.Archive)
                        ' Same timestamp rule as the update branch, so inserted and updated rows
                        ' carry matching values.
                        If RecordInSync Then
                            InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        Else
                            InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{syncBusinessType.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If
                        Await InsertCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                        RV.Success = False
                        RV.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod().ToString())
                        RV.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCMD)
                        ' Leaves the loop with the error in RV. Rows written for earlier items
                        ' remain, because no transaction wraps the loop, and Finally still
                        ' disposes the commands.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            RV.Success = False
            RV.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod().ToString())
            RV.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            SelectCMD.Dispose()
            UpdateCMD.Dispose()
            InsertCMD.Dispose()
        End Try
        Return RV
    End Function
    ''' <summary>
    ''' With RecordInSync the row is removed. Otherwise RecordDeleted is set to 1, so lookups hide
    ''' the row while it stays in the table. A key with no row affects nothing and still reports
    ''' success.
    ''' </summary>
    Public Async Function DeleteBusinessTypeToSyncAsync(RecordInSync As Boolean, BusinessType As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then Return ValidateReply.ToServerReplyContext
        Dim TableName As String = "tblBusinessType" : If UseMasterDatabase Then TableName += "Master"
        Dim RV As New ServerReplyContext
        If RecordInSync Then
            Using DeleteCMD As New SqliteCommand("Delete from " & TableName & " where [BusinessType] = @BusinessType", LocalDatabase.LocalDatabaseConnection)
                DeleteCMD.CommandType = CommandType.Text
                Try
                    DeleteCMD.Parameters.AddWithValue("@BusinessType", BusinessType.ToString)
                    Await DeleteCMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    RV.Success = False
                    RV.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod().ToString())
                    RV.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCMD)
                End Try
            End Using
        Else
            Using UpdateCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [BusinessType] = @BusinessType", LocalDatabase.LocalDatabaseConnection)
                UpdateCMD.CommandType = CommandType.Text
                Try
                    UpdateCMD.Parameters.AddWithValue("@BusinessType", BusinessType.ToString)
                    Await UpdateCMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    RV.Success = False
                    RV.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod().ToString())
                    RV.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCMD)
                End Try
            End Using
        End If
        Return RV
    End Function
    ''' <summary>
    ''' Builds a quoted, comma-separated key list, e.g. two Guids give 'g1','g2', and then either
    ''' deletes those rows or flags them, following the same RecordInSync rule as the single-key
    ''' method.
    ''' </summary>
    Public Async Function DeleteBusinessTypeListToSyncAsync(RecordInSync As Boolean, syncBusinessTypeGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then Return ValidateReply.ToServerReplyContext
        Dim TableName As String = "tblBusinessType" : If UseMasterDatabase Then TableName += "Master"
        Dim guids As String = ""
        For Each syncGuid As Guid In syncBusinessTypeGuids
            If guids <> "" Then guids += ","
            guids += "'" & syncGuid.ToString() & "'"
        Next
        Dim RV As New ServerReplyContext
        If RecordInSync Then
            Using DeleteCMD As New SqliteCommand("Delete from " & TableName & " where [BusinessType] In (" & guids & ")", LocalDatabase.LocalDatabaseConnection)
                DeleteCMD.CommandType = CommandType.Text
                Try
                    Await DeleteCMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    RV.Success = False
                    RV.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod().ToString())
                    RV.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCMD)
                End Try
            End Using
        Else
            Using UpdateCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [BusinessType] In (" & guids & ")", LocalDatabase.LocalDatabaseConnection)
                UpdateCMD.CommandType = CommandType.Text
                Try
                    Await UpdateCMD.ExecuteNonQueryAsync
                Catch ex As Exception
                    RV.Success = False
                    RV.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod().ToString())
                    RV.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCMD)
                End Try
            End Using
        End If
        Return RV
    End Function
    ''' <summary>
    ''' Builds the query from LookupSQL plus a filter on RecordDeleted = 0. It sorts by
    ''' GetLookupListSortOrder, or by BusinessTypeDsc when that returns an empty string.
    ''' </summary>
    Public Async Function BusinessTypeLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKBusinessTypeModel))
        Dim RV As New ServerLKModelListReplyContext(Of LKBusinessTypeModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        ' Computed before the success check because both branches of the query text below use it.
        Dim TableName As String = "tblBusinessType" : If UseMasterDatabase Then TableName += "Master"
        If ValidateReply.Success Then
            Dim WhereClause As String = ""
            Dim SortOrder As String = Me.GetLookupListSortOrder
            If SortOrder = "" Then SortOrder = "order by " & TableName & ".BusinessTypeDsc"
            WhereClause = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                WhereClause += " where " & TableName & ".RecordDeleted = 0 " & SortOrder & ""
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot escape the
                ' RecordDeleted filter. Example: "Archive = 0" gives "Select * from
                ' tblBusinessType where (Archive = 0) and tblBusinessType.RecordDeleted = 0 order
                ' by tblBusinessType.BusinessTypeDsc".
                WhereClause += " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder & ""
            End If
            Using LookupCMD As New SqliteCommand(WhereClause, LocalDatabase.LocalDatabaseConnection)
                Try
                    LookupCMD.CommandType = CommandType.Text
                    Using Reader As SqliteDataReader = Await LookupCMD.ExecuteReaderAsync
                        While Reader.Read
                            ' Rows are added in query order, so the list keeps the chosen sort.
                            RV.ModelList.Add(ReadLookup(Reader))
                        End While
                    End Using
                Catch ex As Exception
                    RV.Success = False
                    RV.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod().ToString())
                    RV.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCMD)
                End Try
            End Using
        Else
            ' Validation failures are passed through with the original error, and the list stays
            ' empty.
            RV.Success = False
            RV.ErrorContext = ValidateReply.ErrorContext
        End If
        Return RV
    End Function
    ''' <summary>
    ''' Reads one non-deleted row by key. When no row matches, Model is never assigned, and the
    ''' reply still reports success.
    ''' </summary>
    Public Async Function BusinessTypeLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKBusinessTypeModel))
        Dim RV As New ServerLKModelReplyContext(Of LKBusinessTypeModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        ' Returns a new context with the validation error and leaves RV unused on this path.
        If Not ValidateReply.Success Then Return New ServerLKModelReplyContext(Of LKBusinessTypeModel) With {.Success = False, .ErrorContext = ValidateReply.ErrorContext}
        Dim TableName As String = "tblBusinessType" : If UseMasterDatabase Then TableName += "Master"
        Using LookupCMD As New SqliteCommand(LookupSQL(UseMasterDatabase) & $" where BusinessType = '{ID.ToString}' and {TableName}.RecordDeleted=0 ", LocalDatabase.LocalDatabaseConnection)
            Try
                LookupCMD.CommandType = CommandType.Text
                Using Reader As SqliteDataReader = Await LookupCMD.ExecuteReaderAsync
                    While Reader.Read
                        ' The loop keeps the last row read; the primary key allows at most one.
                        RV.Model = ReadLookup(Reader)
                    End While
                End Using
            Catch ex As Exception
                RV.Success = False
                RV.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod().ToString())
                RV.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCMD)
            End Try
        End Using
        Return RV
    End Function
End Class
