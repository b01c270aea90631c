' Keeps form item records in a local SQLite table and reaches a remote service for the same
' records. The local side creates or rebuilds the table, upserts and deletes rows inside
' transactions, and reads rows that are not soft-deleted into lookup models. The remote side hands
' routes and query strings to helpers inherited from TortenixBaseProxy. UseMasterDatabase is the
' state every local method shares: it picks "tblTortenixFormItem" or "tblTortenixFormItemMaster",
' and each method rebuilds that name itself. The local methods expect the table that
' ValidateLocalTable creates, so ValidateLocalTable has to run before them.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Microsoft.Data.Sqlite
Imports System.Net.Http
Imports System.Reflection
Imports System.Text.Json
Imports Newtonsoft.Json


Partial Public Class TortenixFormItemProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets none of APIKey, UseMasterDatabase or UseUnauthorisedAPIService, so they keep their
    ''' base-class values.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' With this overload UseUnauthorisedAPIService defaults to True. With the UseMaster-only
    ''' overload it defaults to False, so picking an overload changes that flag when the argument is
    ''' left out.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Leaves APIKey unset, so any service call made through this instance relies on the base-class
    ''' value.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub

#Region "Table Control"
    ''' <summary>
    ''' Makes sure the local table exists at the schema version this code expects. ReplyObject stays
    ''' True when the table was already usable and becomes False when it had to be created or
    ''' rebuilt. Any failure returns early with Success False and that step's error.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim RVal As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName &= "Master"
        Using DBConn As New DatabaseConnection
            ' The schema version this code builds. A stored version that differs from it makes the
            ' method drop and recreate the table.
            Dim CurrentVersion = 1
            ' The stored version is read before the existence check. If reading it fails, the
            ' reply is converted to a Boolean reply carrying False and the table is left
            ' untouched.
            Dim VersionResponse As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, DBConn.Connection)
            If Not VersionResponse.Success Then
                RVal = VersionResponse.AsServerObjectReplyContext(Of Boolean)(False)
                Return RVal
            End If
            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, DBConn.Connection)
            If Not TableExists.Success Then
                Return TableExists
            End If
            ' Stored version 0 with an existing table drops and recreates it. Stored version 1
            ' with no table only creates it. Stored version 1 with an existing table changes
            ' nothing.
            If VersionResponse.ReplyObject <> CurrentVersion OrElse Not TableExists.ReplyObject Then
                If TableExists.ReplyObject Then
                    ' Dropping the table discards every local row, so after a version change the
                    ' data has to be fetched again.
                    Dim Response As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName, DBConn.Connection)
                    If Not Response.Success Then
                        RVal.Success = False
                        RVal.ErrorContext = Response.ErrorContext
                        Return RVal
                    End If
                End If
                ' Runs the create statements in list order and stops at the first one that fails.
                ' A failure part way through can leave a partly built schema.
                Dim CreateSQL As List(Of String) = TortenixFormItemModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql In CreateSQL
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, DBConn.Connection)
                    If Not CreateReply.Success Then
                        RVal.Success = False
                        RVal.ErrorContext = CreateReply.ErrorContext
                        Return RVal
                    End If
                Next
                ' False tells the caller that the table is new and empty.
                RVal.ReplyObject = False
            End If
        End Using
        Return RVal
    End Function

#Region "Not a service"
    ''' <summary>
    ''' Maps one row of LookupSQL onto the lookup model. The key columns are stored as text and
    ''' parsed back with Guid.Parse. TortenixFormItemType and SequenceNo go through CByte, so a
    ''' stored value outside 0 to 255 throws an OverflowException. CStr and CInt do not accept
    ''' DBNull, so these columns must not be NULL.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTortenixFormItemModel
        Return New LKTortenixFormItemModel With {
            .TortenixFormItem = Guid.Parse(CStr(sdr.Item("TortenixFormItem"))),
            .TortenixForm = Guid.Parse(CStr(sdr.Item("TortenixForm"))),
            .TortenixFormItemType = CByte(sdr.Item("TortenixFormItemType")),
            .SequenceNo = CByte(sdr.Item("SequenceNo")),
            .Label = CStr(sdr.Item("Label")),
            .SubLabel = CStr(sdr.Item("SubLabel")),
            .MinValue = CInt(sdr.Item("MinValue")),
            .MaxValue = CInt(sdr.Item("MaxValue")),
            .ValidRegex = CStr(sdr.Item("ValidRegex")),
            .ValidFormula = CStr(sdr.Item("ValidFormula")), .MaxChar = CInt(sdr.Item("MaxChar")), .MinChar = CInt(sdr.Item("MinChar")),
            .ColumnName = CStr(sdr.Item("ColumnName"))}
    End Function
    ''' <summary>
    ''' Returns the bare select with no where clause. TortenixFormItemLookupAsync appends the filter
    ''' and the sort order.
    ''' </summary>
    Public Function LookupSQL() As String
        ' Callers append a where clause straight after this string, so it must not end with one of
        ' its own.
        Dim TableName As String = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName &= "Master"
        Return "Select * from " & TableName & ""
    End Function

#End Region


    ''' <summary>
    ''' Wraps the single model in a one-item list so it goes through the same check-then-upsert
    ''' transaction as a batch.
    ''' </summary>
    Public Async Function UpdateTortenixFormItemToSyncAsync(RecordInSync As Boolean, TortenixFormItemModel As TortenixFormItemModel) As Task(Of ServerReplyContext)
        Return Await UpdateTortenixFormItemListToSyncAsync(RecordInSync, New List(Of Xperios.Models.TortenixFormItemModel) From {TortenixFormItemModel})
    End Function

    ''' <summary>
    ''' Upserts each model by its TortenixFormItem key inside one transaction. Each key is looked up
    ''' first, then the row is updated if found or inserted with RecordDeleted = 0. A check,
    ''' update or insert failure returns before Commit, so the transaction is rolled back when it
    ''' is disposed.
    ''' </summary>
    Public Async Function UpdateTortenixFormItemListToSyncAsync(RecordInSync As Boolean, TortenixFormItemModels As List(Of TortenixFormItemModel)) As Task(Of ServerReplyContext)
        ' Starts with Success at its default. Each failure path below sets Success to False and
        ' returns at once.
        Dim RVal As New ServerReplyContext
        Dim CheckCMD As SqliteCommand = Nothing
        Dim IsRecordInDBChecker As SqliteCommand = Nothing
        Dim UpdateCMD As SqliteCommand = Nothing
        Dim AddCMD As SqliteCommand = Nothing
        Dim TableName As String = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName &= "Master"
        Using DBConn As New DatabaseConnection
            ' Microsoft.Data.Sqlite treats True here as a deferred transaction, so locks are taken
            ' at the first read or write and not when the transaction begins.
            Using trns As SqliteTransaction = DBConn.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model, which is why each
                ' loop pass clears their parameters first.
                CheckCMD = New SqliteCommand("Select [TortenixFormItem] from " & TableName & " where TortenixFormItem = @TortenixFormItem", DBConn.Connection, trns)
                CheckCMD.CommandType = CommandType.Text
                UpdateCMD = New SqliteCommand("Update " & TableName & " Set [TortenixFormItem] = @TortenixFormItem,[TortenixForm] = @TortenixForm,[TortenixFormItemType] = @TortenixFormItemType,[SequenceNo] = @SequenceNo,[Label] = @Label,[SubLabel] = @SubLabel,[MinValue] = @MinValue,[MaxValue] = @MaxValue,[ValidRegex] = @ValidRegex,[ValidFormula] = @ValidFormula,[MaxChar] = @MaxChar,[MinChar] = @MinChar,[ColumnName] = @ColumnName,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TortenixFormItem]= @TortenixFormItem", DBConn.Connection, trns)
                UpdateCMD.CommandType = CommandType.Text
                AddCMD = New SqliteCommand("Insert into " & TableName & "([TortenixFormItem],[TortenixForm],[TortenixFormItemType],[SequenceNo],[Label],[SubLabel],[MinValue],[MaxValue],[ValidRegex],[ValidFormula],[MaxChar],[MinChar],[ColumnName],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TortenixFormItem,@TortenixForm,@TortenixFormItemType,@SequenceNo,@Label,@SubLabel,@MinValue,@MaxValue,@ValidRegex,@ValidFormula,@MaxChar,@MinChar,@ColumnName,@ModifiedDateTime,@LastSyncDateTime,0)", DBConn.Connection, trns)
                AddCMD.CommandType = CommandType.Text
                Try
                    For Each TortenixFormItemModel In TortenixFormItemModels
                        Dim IsRecordInDB As Boolean = False
                        ' Without Clear, the parameters of the previous model would stay on the
                        ' command and AddWithValue would add duplicates.
                        CheckCMD.Parameters.Clear()
                        ' Keys are stored as Guid.ToString text, the hyphenated "D" form. The
                        ' lookup predicates build their keys through the same formatting, so the
                        ' text compares equal.
                        CheckCMD.Parameters.AddWithValue("@TortenixFormItem", TortenixFormItemModel.TortenixFormItem.ToString)
                        Try
                            Using IsRecordInDBReader As SqliteDataReader = Await CheckCMD.ExecuteReaderAsync
                                ' Any returned row counts as a match, so the choice between update
                                ' and insert rests only on the key being present.
                                While IsRecordInDBReader.Read
                                    IsRecordInDB = True
                                End While
                            End Using
                        Catch ex As Exception
                            RVal.Success = False
                            RVal.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            RVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(CheckCMD)
                            Return RVal
                        End Try

                        ' An existing row is overwritten in full, including its key, which is set
                        ' to the same value. RecordDeleted is not in the update, so a soft-deleted
                        ' row stays deleted.
                        If IsRecordInDB Then
                            UpdateCMD.Parameters.Clear()
                            Try
                                UpdateCMD.Parameters.AddWithValue("@TortenixFormItem", TortenixFormItemModel.TortenixFormItem.ToString)
                                UpdateCMD.Parameters.AddWithValue("@TortenixForm", TortenixFormItemModel.TortenixForm.ToString)
                                UpdateCMD.Parameters.AddWithValue("@TortenixFormItemType", TortenixFormItemModel.TortenixFormItemType)
                                UpdateCMD.Parameters.AddWithValue("@SequenceNo", TortenixFormItemModel.SequenceNo)
                                UpdateCMD.Parameters.AddWithValue("@Label", TortenixFormItemModel.Label)
                                UpdateCMD.Parameters.AddWithValue("@SubLabel", TortenixFormItemModel.SubLabel)
                                UpdateCMD.Parameters.AddWithValue("@MinValue", TortenixFormItemModel.MinValue)
                                UpdateCMD.Parameters.AddWithValue("@MaxValue", TortenixFormItemModel.MaxValue)
                                UpdateCMD.Parameters.AddWithValue("@ValidRegex", TortenixFormItemModel.ValidRegex)
                                UpdateCMD.Parameters.AddWithValue("@ValidFormula", TortenixFormItemModel.ValidFormula)
                                UpdateCMD.Parameters.AddWithValue("@MaxChar", TortenixFormItemModel.MaxChar)
                                UpdateCMD.Parameters.AddWithValue("@MinChar", TortenixFormItemModel.MinChar)
                                UpdateCMD.Parameters.AddWithValue("@ColumnName", TortenixFormItemModel.ColumnName)
                                ' When the record matches the server, ModifiedDateTime is cleared
                                ' and LastSyncDateTime becomes now. When it does not,
                                ' ModifiedDateTime becomes now and the model's own
                                ' LastSyncDateTime is kept.
                                If RecordInSync Then
                                    UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Dates are written as local-time text in year-month-day,
                                    ' 24-hour, millisecond form. This fixed-width layout sorts as
                                    ' text in time order.
                                    UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TortenixFormItemModel.LastSyncDateTime))
                                End If
                                Await UpdateCMD.ExecuteNonQueryAsync
                            Catch ex As Exception
                                RVal.Success = False
                                RVal.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                RVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCMD)
                                Return RVal
                            End Try
                        Else
                            Try
                                ' A new row is inserted with RecordDeleted fixed at 0, so it shows
                                ' up in lookups right away.
                                AddCMD.Parameters.Clear()
                                AddCMD.Parameters.AddWithValue("@TortenixFormItem", TortenixFormItemModel.TortenixFormItem.ToString)
                                AddCMD.Parameters.AddWithValue("@TortenixForm", TortenixFormItemModel.TortenixForm.ToString)
                                AddCMD.Parameters.AddWithValue("@TortenixFormItemType", TortenixFormItemModel.TortenixFormItemType)
                                AddCMD.Parameters.AddWithValue("@SequenceNo", TortenixFormItemModel.SequenceNo)
                                AddCMD.Parameters.AddWithValue("@Label", TortenixFormItemModel.Label)
                                AddCMD.Parameters.AddWithValue("@SubLabel", TortenixFormItemModel.SubLabel)
                                AddCMD.Parameters.AddWithValue("@MinValue", TortenixFormItemModel.MinValue)
                                AddCMD.Parameters.AddWithValue("@MaxValue", TortenixFormItemModel.MaxValue)
                                AddCMD.Parameters.AddWithValue("@ValidRegex", TortenixFormItemModel.ValidRegex)
                                AddCMD.Parameters.AddWithValue("@ValidFormula", TortenixFormItemModel.ValidFormula)
                                AddCMD.Parameters.AddWithValue("@MaxChar", TortenixFormItemModel.MaxChar)
                                AddCMD.Parameters.AddWithValue("@MinChar", TortenixFormItemModel.MinChar)
                                AddCMD.Parameters.AddWithValue("@ColumnName", TortenixFormItemModel.ColumnName)
                                If RecordInSync Then
                                    AddCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    AddCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    AddCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    AddCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TortenixFormItemModel.LastSyncDateTime))
                                End If
                                Await AddCMD.ExecuteNonQueryAsync
                            Catch ex As Exception
                                RVal.Success = False
                                RVal.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                RVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(AddCMD)
                                Return RVal
                            End Try
                        End If
                    Next
                Catch E As Exception
                    ' Catches exceptions thrown outside the inner Try blocks. The connection
                    ' string is recorded here instead of a command, because no single command is
                    ' known to be at fault.
                    RVal.Success = False
                    RVal.ErrorContext = GetErrorContext(E, MethodBase.GetCurrentMethod.ToString)
                    RVal.ErrorContext.AdditionalInformation = "Connection String : " & DBConn.Connection.ConnectionString
                    Return RVal
                Finally
                    ' Finally also runs on every early Return inside the Try, so the three
                    ' commands are disposed on every path, success or failure.
                    CheckCMD.Dispose()
                    UpdateCMD.Dispose()
                    AddCMD.Dispose()
                End Try
                ' Commit is reached only when the loop finishes without returning. Every early
                ' return leaves the Using block uncommitted.
                trns.Commit()
            End Using
        End Using
        Return RVal
    End Function

    ''' <summary>
    ''' Deletes one record by key. RecordInSync chooses between removing the row and only marking it
    ''' deleted.
    ''' </summary>
    Public Async Function DeleteTortenixFormItemToSyncAsync(RecordInSync As Boolean, TortenixFormItem As Guid) As Task(Of ServerReplyContext)
        Dim RVal As New ServerReplyContext
        Dim TableName As String = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName &= "Master"
        Using DBConn As New DatabaseConnection
            Using trns As SqliteTransaction = DBConn.Connection.BeginTransaction(True)
                ' A record that matches the server can be removed for good. Otherwise it is kept
                ' with RecordDeleted = 1.
                If RecordInSync Then
                    Using DeleteCMD As New SqliteCommand("Delete from " & TableName & " where [TortenixFormItem] = @TortenixFormItem", DBConn.Connection, trns)
                        DeleteCMD.CommandType = CommandType.Text
                        Try
                            DeleteCMD.Parameters.AddWithValue("@TortenixFormItem", TortenixFormItem.ToString)
                            Await DeleteCMD.ExecuteNonQueryAsync
                        Catch E As Exception
                            RVal.Success = False
                            RVal.ErrorContext = GetErrorContext(E, MethodBase.GetCurrentMethod.ToString)
                            RVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCMD)
                        End Try
                    End Using
                Else
                    ' The lookups filter on RecordDeleted = 0, so a soft-deleted row stops
                    ' appearing there but stays in the table.
                    Using DeleteCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [TortenixFormItem] = @TortenixFormItem", DBConn.Connection, trns)
                        DeleteCMD.CommandType = CommandType.Text
                        Try
                            DeleteCMD.Parameters.AddWithValue("@TortenixFormItem", TortenixFormItem.ToString)
                            Await DeleteCMD.ExecuteNonQueryAsync
                        Catch E As Exception
                            RVal.Success = False
                            RVal.ErrorContext = GetErrorContext(E, MethodBase.GetCurrentMethod.ToString)
                            RVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCMD)
                        End Try
                    End Using
                End If
                trns.Commit()
            End Using
        End Using
        Return RVal
    End Function

    Public Async Function DeleteTortenixFormItemListToSyncAsync(RecordInSync As Boolean, syncTortenixFormItemGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim RVal As New ServerReplyContext
        Dim TableName As String = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName &= "Master"
        ' Builds a quoted, comma-separated key list. Two keys g1 and g2 give 'g1','g2'.
        ' Guid.ToString returns only hex digits and hyphens, so the quotes always enclose whole
        ' keys.
        Dim GUIDString As String = ""
        For Each item In syncTortenixFormItemGuids
            If GUIDString <> "" Then GUIDString &= ","
            GUIDString &= "'" & item.ToString & "'"
        Next
        Using DBConn As New DatabaseConnection
            Using trns As SqliteTransaction = DBConn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' The keys are part of the SQL text and not parameters, so this command needs
                    ' no parameters.
                    Using DeleteCMD As New SqliteCommand("Delete from " & TableName & " where [TortenixFormItem] In (" & GUIDString & ")", DBConn.Connection, trns)
                        DeleteCMD.CommandType = CommandType.Text
                        Try
                            Await DeleteCMD.ExecuteNonQueryAsync
                        Catch E As Exception
                            RVal.Success = False
                            RVal.ErrorContext = GetErrorContext(E, MethodBase.GetCurrentMethod.ToString)
                            RVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCMD)
                        End Try
                    End Using
                Else
                    Using DeleteCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [TortenixFormItem] In (" & GUIDString & ")", DBConn.Connection, trns)
                        DeleteCMD.CommandType = CommandType.Text
                        Try
                            Await DeleteCMD.ExecuteNonQueryAsync
                        Catch E As Exception
                            RVal.Success = False
                            RVal.ErrorContext = GetErrorContext(E, MethodBase.GetCurrentMethod.ToString)
                            RVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCMD)
                        End Try
                    End Using
                End If
                trns.Commit()
            End Using
        End Using
        Return RVal
    End Function

#Region "Look ups"
    ''' <summary>
    ''' Predicate is raw SQL placed inside the where clause. It may name columns with the table-name
    ''' prefix, as the two wrappers below do.
    ''' </summary>
    Public Async Function TortenixFormItemLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTortenixFormItemModel))
        Dim RVal As New ServerLKModelListReplyContext(Of LKTortenixFormItemModel)
        Dim RetVal As New List(Of LKTortenixFormItemModel)
        Dim SQL As String = ""
        Dim TableName As String = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName &= "Master"
        SQL = ""
        ' GetLookupListSortOrder must return a complete "order by ..." clause, because the result
        ' is appended as is. When it is empty, rows are ordered by TortenixForm.
        Dim TempSortOrder As String = GetLookupListSortOrder()
        If TempSortOrder = "" Then TempSortOrder = "order by " & TableName & ".TortenixForm"
        SQL = LookupSQL()
        ' An empty Predicate filters only on RecordDeleted = 0.
        If Predicate = "" Then
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & TempSortOrder
        Else
            ' The parentheses keep an OR inside the predicate from escaping the deleted filter. "a
            ' OR b" becomes "where (a OR b) and ...RecordDeleted = 0", not "a OR (b and ...)".
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & TempSortOrder
        End If
        Using dbconn As New DatabaseConnection
            Using SQLCommand As New SqliteCommand(SQL, dbconn.Connection)
                Try
                    SQLCommand.CommandType = CommandType.Text
                    ' Each row is mapped through ReadLookup. A NULL or out-of-range column throws
                    ' there, and the Catch turns the whole call into a failed reply with no
                    ' partial list.
                    Using sdr As SqliteDataReader = Await SQLCommand.ExecuteReaderAsync
                        While sdr.Read
                            RetVal.Add(ReadLookup(sdr))
                        End While
                    End Using
                    RVal.ModelList = RetVal
                    Return RVal
                Catch ex As Exception
                    RVal.Success = False
                    RVal.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    RVal.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SQLCommand)
                    Return RVal
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Fetches one lookup model by key through the general lookup, so soft-deleted rows are
    ''' excluded.
    ''' </summary>
    Public Async Function TortenixFormItemLookupItemAsync(TortenixFormItem As Guid) As Task(Of ServerLKModelReplyContext(Of LKTortenixFormItemModel))
        Dim RVal As New ServerLKModelReplyContext(Of LKTortenixFormItemModel)
        Dim Response As ServerLKModelListReplyContext(Of LKTortenixFormItemModel)
        Dim TableName As String = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName &= "Master"
        ' An interpolated Guid uses the same "D" text form that the upsert stores, so the quoted
        ' literal matches the stored key.
        Response = Await TortenixFormItemLookupAsync($"{TableName}.TortenixFormItem = '{TortenixFormItem}'")
        If Response.Success Then
            ' Model is Nothing when no row matches, and the reply still counts as successful.
            RVal.Model = Response.ModelList.FirstOrDefault
        Else
            ' Copies the error of the list lookup onto this reply.
            RVal.SetError(Response.ErrorContext)
        End If
        Return RVal
    End Function


    ''' <summary>
    ''' Returns every non-deleted item of one form, ordered as the general lookup decides.
    ''' </summary>
    Public Async Function TortenixFormItemLookupByTortenixFormAsync(TortenixForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTortenixFormItemModel))
        Dim RVal As ServerLKModelListReplyContext(Of LKTortenixFormItemModel)
        Dim TableName As String = "tblTortenixFormItem"
        If UseMasterDatabase Then TableName &= "Master"
        RVal = Await TortenixFormItemLookupAsync($"{TableName}.TortenixForm = '{TortenixForm}'")
        Return RVal
    End Function

#End Region

#Region "Stream"
    ''' <summary>
    ''' Pages the remote list with Offset and Take, and Take defaults to 10000.
    ''' </summary>
    Public Async Function GetTortenixFormItemModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TortenixFormItemModel))
        Dim URL As String
        ' The defaults give "IncludeArchive=False&Offset=0&Take=10000". A Boolean interpolates as
        ' False or True.
        URL = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of TortenixFormItemModel)("TortenixFormItem/GetTortenixFormItemModelList", URL).ConfigureAwait(False)
    End Function


    Public Async Function GetTortenixFormItemModelAsync(TortenixFormItem As Guid) As Task(Of ServerModelReplyContext(Of TortenixFormItemModel))
        Dim URL As String
        URL = $"TortenixFormItem={TortenixFormItem}"
        ' Unlike the list calls, this one uses the bare "TortenixFormItem" route with the key as
        ' its query string.
        Return Await GetModelAsync(Of TortenixFormItemModel)("TortenixFormItem", URL).ConfigureAwait(False)
    End Function


    Public Async Function GetTortenixFormItemModelListByTortenixFormAsync(TortenixForm As Guid) As Task(Of ServerModelListReplyContext(Of TortenixFormItemModel))
        Dim URL As String
        URL = $"TortenixForm={TortenixForm}"
        Return Await GetModelListAsync(Of TortenixFormItemModel)("TortenixFormItem/GetTortenixFormItemModelListByTortenixForm", URL).ConfigureAwait(False)
    End Function


    Public Async Function UpdateTortenixFormItemModelAsync(TortenixFormItemModel As TortenixFormItemModel) As Task(Of ServerReplyContext)
        Dim RVal = Await UpdateModelAsync(Of TortenixFormItemModel)("TortenixFormItem", TortenixFormItemModel).ConfigureAwait(False)
        ' Change tracking is reset only after the server accepts the update, so a model that
        ' failed to save still reports its changes and can be sent again.
        If RVal.Success Then TortenixFormItemModel.AcceptAllChanges()
        Return RVal
    End Function

    ''' <summary>
    ''' Sends only the models that are added, modified or deleted. An empty input list returns a
    ''' default reply without calling the service.
    ''' </summary>
    Public Async Function UpdateTortenixFormItemModelListAsync(TortenixFormItemModels As List(Of TortenixFormItemModel)) As Task(Of ServerReplyContext)
        If TortenixFormItemModels.Count > 0 Then
            ' VB's Or evaluates both properties for each model. Unchanged models are filtered out
            ' before anything is sent.
            Dim ModifiedSet As List(Of TortenixFormItemModel) = TortenixFormItemModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim RVal = Await UpdateModelListAsync(Of TortenixFormItemModel)("TortenixFormItem", ModifiedSet).ConfigureAwait(False)
            ' Only models in the sent subset have their changes accepted. Filtered-out models had
            ' nothing pending.
            If RVal.Success Then
                For Each m As TortenixFormItemModel In ModifiedSet
                    m.AcceptAllChanges()
                Next
            End If
            Return RVal
        Else
            Return New ServerReplyContext
        End If
    End Function

#End Region

#Region "Synchronisations"

    Public Async Function GetTortenixFormItemToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TortenixFormItemModel))
        ' Passes every argument through to the base sync helper. ConfigureAwait(False) lets the
        ' rest of the call resume without the caller's synchronisation context.
        Return Await GetToSyncAsync(Of TortenixFormItemModel)("TortenixFormItem", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
#End Region


#End Region
End Class
