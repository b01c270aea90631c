' Keeps bank holiday records in a local SQLite table and passes model and sync calls for them
' through the base proxy to the remote service under the name "BankHoliday". Every local method
' rebuilds the table name as tblBankHoliday, or tblBankHolidayMaster when UseMasterDatabase is
' set, so one proxy instance always works on one table. ValidateLocalTable creates or rebuilds
' that table at the required version, and the other local methods assume it exists. On sync, rows
' fetched through GetBankHolidayToSyncAsync are written locally by
' UpdateBankHolidayListToSyncAsync and removed or flagged by the delete methods. Lookups read only
' rows whose RecordDeleted is 0, going through LookupSQL and ReadLookup. Failures come back as
' reply contexts with Success set to False and an ErrorContext, rather than as thrown exceptions.
Option Strict On
Option Explicit On

Imports System.Net.Http
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Relies on the base proxy for the service helpers used below (GetModelListAsync, GetModelAsync,
''' UpdateModelAsync, UpdateModelListAsync, GetToSyncAsync) and for GetLookupListSortOrder.
''' </summary>
Public Class BankHolidayProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets nothing, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep whatever
    ''' values the base class gives them.
    ''' </summary>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, while the overload without a key defaults
    ''' it to False, so callers that omit it get different behaviour depending on which constructor
    ''' they pick.
    ''' </summary>
    Public Sub New(APIKey As String,
                   Optional UseMaster As Boolean = False,
                   Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' Leaves APIKey unset and defaults UseUnauthorisedAPIService to False.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub

#Region "Base Local DB Functions"

    ''' <summary>
    ''' ReplyObject is True when the table exists at the required version, and False when it had to
    ''' be dropped and/or created. Success is False when any database step fails. For example, a
    ''' stored version of 0 on an existing table leads to a drop, the create statements, and
    ''' ReplyObject False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim _Result As New ServerObjectReplyContext(Of Boolean)
        _Result.ReplyObject = True

        ' Must match the name produced by BankHolidayModel.GetCreateSQLite(UseMasterDatabase),
        ' because the version check and the drop use this name while the create statements come
        ' from the model.
        Dim TableName = "tblBankHoliday"
        If UseMasterDatabase Then TableName &= "Master"
        Using _DBConnection As New DatabaseConnection
            ' Required Table Version
            Dim RequiredVersion = 1

            ' The version is read before the existence check. A failure is turned into a Boolean
            ' reply whose ReplyObject is False.
            Dim _CurrentVersionResult = LocalDatabase.GetLocalObjectVersionNo(TableName, _DBConnection.Connection)
            If Not _CurrentVersionResult.Success Then
                _Result = _CurrentVersionResult.AsServerObjectReplyContext(False)
                Return _Result
            End If

            ' This result is already a Boolean reply context, so on failure it is returned
            ' unchanged.
            Dim _TableExists = LocalDatabase.TableExists(TableName, _DBConnection.Connection)
            If Not _TableExists.Success Then
                Return _TableExists
            End If

            ' The table is rebuilt when either test fails. For example, version 1 with no table
            ' skips the drop and only runs the create statements.
            If _CurrentVersionResult.ReplyObject <> RequiredVersion OrElse _TableExists.ReplyObject = False Then
                ' The drop runs only when the table is present, so the create statements always
                ' run against a missing table.
                If _TableExists.ReplyObject Then
                    Dim _DeleteResult = LocalDatabase.ExecuteLocalSQL($"Drop table {TableName}", _DBConnection.Connection)
                    If Not _DeleteResult.Success Then
                        _Result.Success = False
                        _Result.ErrorContext = _DeleteResult.ErrorContext
                        Return _Result
                    End If
                End If

                ' The statements run one by one in order, outside any transaction. The first
                ' failure stops the loop, and statements that already ran stay applied.
                Dim _CreateTable = BankHolidayModel.GetCreateSQLite(UseMasterDatabase)
                For Each _sql In _CreateTable
                    Dim _CreateResult = LocalDatabase.ExecuteLocalSQL(_sql, _DBConnection.Connection)
                    If Not _CreateResult.Success Then
                        _Result.Success = False
                        _Result.ErrorContext = _CreateResult.ErrorContext
                        Return _Result
                    End If
                Next
                ' False tells the caller the table was newly built rather than found current. Any
                ' rows a dropped table held are gone.
                _Result.ReplyObject = False
            End If

        End Using

        Return _Result
    End Function

    ''' <summary>
    ''' Reads only the key and date columns. The key is stored as text, so Guid.Parse throws if the
    ''' text is not a GUID, and the date value must convert to Date. Exceptions are not caught here;
    ''' they reach the caller's Try in BankHolidayLookupAsync.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKBankHolidayModel
        Dim newLKBankHoliday As New LKBankHolidayModel()

        newLKBankHoliday.BankHoliday = Guid.Parse(CType(sdr.Item("BankHoliday"), String))
        newLKBankHoliday.HolidayDate = CType(sdr.Item("HolidayDate"), Date)

        Return newLKBankHoliday

    End Function

    ''' <summary>
    ''' Returns a bare select with no WHERE or ORDER BY, because BankHolidayLookupAsync appends
    ''' both.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName = "tblBankHoliday"
        If UseMasterDatabase Then TableName &= "Master"

        Return $"Select * from {TableName}"
    End Function

    ''' <summary>
    ''' Upserts each model inside a single transaction: it checks whether the key exists, then
    ''' updates or inserts. Any failure returns early before Commit, and disposing the uncommitted
    ''' SqliteTransaction rolls back the rows already written in this batch. Commit is reached only
    ''' when every model succeeds.
    ''' </summary>
    Public Async Function UpdateBankHolidayListToSyncAsync(RecordInSync As Boolean, BankHolidayModels As List(Of BankHolidayModel)) As Task(Of ServerReplyContext)
        Dim _Result As New ServerReplyContext

        Dim TableName As String = "tblBankHoliday"
        If UseMasterDatabase Then TableName &= "Master"

        Using _DBConnection As New DatabaseConnection
            ' All three commands are bound to this transaction. Microsoft.Data.Sqlite requires
            ' this for commands on a connection that has a pending transaction. True requests a
            ' deferred transaction, which takes locks on first access.
            Using _transaction As SqliteTransaction = _DBConnection.Connection.BeginTransaction(True)

                ' The commands are built once and reused for every model. Parameters are cleared
                ' before each use so the previous model's values do not carry over.
                Using selectCMD As New SqliteCommand($"Select [BankHoliday] from {TableName} where BankHoliday = @BankHoliday",
                                                             _DBConnection.Connection,
                                                             _transaction)
                    selectCMD.CommandType = CommandType.Text

                    Using updateCMD As New SqliteCommand($"Update {TableName} Set [BankHoliday] = @BankHoliday,[HolidayDate] = @HolidayDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [BankHoliday]= @BankHoliday",
                             _DBConnection.Connection,
                             _transaction)
                        updateCMD.CommandType = CommandType.Text

                        Using InsertCMD As New SqliteCommand($"Insert into {TableName}([BankHoliday],[HolidayDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@BankHoliday,@HolidayDate,@ModifiedDateTime,@LastSyncDateTime,0)",
                             _DBConnection.Connection,
                            _transaction)

                            InsertCMD.CommandType = CommandType.Text

                            Try

                                For Each BankHoliday In BankHolidayModels
                                    ' Reset for each model. It becomes True if the select returns
                                    ' any row for this key.
                                    Dim RecordExists As Boolean = False
                                    selectCMD.Parameters.Clear()
                                    selectCMD.Parameters.AddWithValue("@BankHoliday", BankHoliday.BankHoliday.ToString)
                                    Try
                                        Using reader = Await selectCMD.ExecuteReaderAsync
                                            While reader.Read
                                                RecordExists = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        _Result.Success = False
                                        _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                        _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCMD)
                                        Return _Result
                                    End Try

                                    If RecordExists Then
                                        updateCMD.Parameters.Clear()
                                        Try
                                            updateCMD.Parameters.AddWithValue("@BankHoliday", BankHoliday.BankHoliday.ToString)
                                            ' The date is converted with ToLocalTime and stored as
                                            ' text in the "yyyy-MM-dd HH:mm:ss.fff" pattern.
                                            ' ToLocalTime leaves a Local value unchanged and
                                            ' treats an Unspecified value as UTC.
                                            updateCMD.Parameters.AddWithValue("@HolidayDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", BankHoliday.HolidayDate.ToLocalTime()))
                                            ' When RecordInSync is True, ModifiedDateTime becomes
                                            ' NULL and LastSyncDateTime becomes now. Otherwise
                                            ' ModifiedDateTime becomes now and LastSyncDateTime
                                            ' keeps the model's value.
                                            If RecordInSync Then
                                                updateCMD.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                                updateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                updateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                updateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", BankHoliday.LastSyncDateTime))
                                            End If

                                            ' The update does not touch RecordDeleted, so a row
                                            ' flagged as deleted keeps its flag when it is updated
                                            ' here.
                                            Await updateCMD.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            _Result.Success = False
                                            _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                            _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCMD)
                                            Return _Result
                                        End Try
                                    Else
                                        Try
                                            ' New rows always start with RecordDeleted 0, set as a
                                            ' literal in the insert text. The timestamps follow
                                            ' the same RecordInSync rule as the update.
                                            InsertCMD.Parameters.Clear()
                                            InsertCMD.Parameters.AddWithValue("@BankHoliday", BankHoliday.BankHoliday.ToString)
                                            InsertCMD.Parameters.AddWithValue("@HolidayDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", BankHoliday.HolidayDate.ToLocalTime()))

                                            If RecordInSync Then
                                                InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                                InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                            Else
                                                InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", BankHoliday.LastSyncDateTime))
                                            End If

                                            Await InsertCMD.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            _Result.Success = False
                                            _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                            _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCMD)
                                            Return _Result
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                ' Catches anything thrown in the loop outside the inner handlers,
                                ' such as during enumeration. It records the connection string
                                ' rather than a command.
                                _Result.Success = False
                                _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                                _Result.ErrorContext.AdditionalInformation = $"Connection String : {_DBConnection.Connection.ConnectionString}"
                                Return _Result
                            End Try
                            ' Reached only after every model has been written.
                            _transaction.Commit()

                        End Using
                    End Using
                End Using
            End Using
        End Using

        Return _Result
    End Function

    ''' <summary>
    ''' When RecordInSync is True, the row is physically deleted. Otherwise the row is flagged with
    ''' RecordDeleted = 1, which the lookups filter out. A key that matches nothing affects zero
    ''' rows and raises no error.
    ''' </summary>
    Public Async Function DeleteBankHolidayToSyncAsync(RecordInSync As Boolean, BankHoliday As Guid) As Task(Of ServerReplyContext)
        Dim _Result As New ServerReplyContext()
        Dim TableName = "tblBankHoliday"
        If UseMasterDatabase Then TableName &= "Master"
        Using _DBConnection As New DatabaseConnection
            Using _transaction As SqliteTransaction = _DBConnection.Connection.BeginTransaction(True)
                If RecordInSync Then

                    Using deleteCMD As New SqliteCommand($"Delete from {TableName} where [BankHoliday] = @BankHoliday",
                                    _DBConnection.Connection,
                                    _transaction)

                        deleteCMD.CommandType = CommandType.Text
                        Try
                            ' The key is bound as Guid.ToString text, the same form the upsert
                            ' stores, so the comparison matches stored keys.
                            deleteCMD.Parameters.AddWithValue("@BankHoliday", BankHoliday.ToString)
                            Await deleteCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            _Result.Success = False
                            _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
                        End Try
                    End Using
                Else
                    Using deleteCMD As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [BankHoliday] = @BankHoliday",
                                    _DBConnection.Connection,
                                    _transaction)

                        deleteCMD.CommandType = CommandType.Text
                        Try
                            deleteCMD.Parameters.AddWithValue("@BankHoliday", BankHoliday.ToString)
                            Await deleteCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            _Result.Success = False
                            _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)

                        End Try
                    End Using
                End If

                ' Commits whichever single statement ran. Each branch executes exactly one
                ' command.
                _transaction.Commit()
            End Using
        End Using
        Return _Result
    End Function

    ''' <summary>
    ''' Applies the same delete-or-flag rule to many keys in one statement. The keys are inlined as
    ''' quoted literals, so two keys g1 and g2 give "'g1','g2'". An empty list gives "In ()", which
    ''' SQLite accepts and which matches no rows.
    ''' </summary>
    Public Async Function DeleteBankHolidayListToSyncAsync(RecordInSync As Boolean, syncBankHolidayGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim _Result As New ServerReplyContext()
        Dim TableName = "tblBankHoliday"
        If UseMasterDatabase Then TableName &= "Master"
        Dim InClause As String = ""
        For Each exitingGuid In syncBankHolidayGuids
            If InClause <> "" Then InClause &= ","
            ' Guid.ToString has a fixed hexadecimal form, so the text matches the keys stored by
            ' the upsert.
            InClause &= $"'{exitingGuid.ToString}'"
        Next
        Using _DBConnection As New DatabaseConnection
            Using _transaction As SqliteTransaction = _DBConnection.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using deleteCMD As New SqliteCommand($"Delete from {TableName} where [BankHoliday] In ({InClause})",
                    _DBConnection.Connection,
                    _transaction)
                        deleteCMD.CommandType = CommandType.Text
                        Try
                            Await deleteCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            _Result.Success = False
                            _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
                        End Try
                    End Using
                Else
                    Using deleteCMD As New SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [BankHoliday] In ({InClause})",
                    _DBConnection.Connection,
                    _transaction)
                        deleteCMD.CommandType = CommandType.Text
                        Try
                            Await deleteCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            _Result.Success = False
                            _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)

                        End Try
                    End Using
                End If
                _transaction.Commit()
            End Using
        End Using

        Return _Result
    End Function

    ''' <summary>
    ''' Predicate is raw SQL that is wrapped in parentheses and ANDed with RecordDeleted = 0.
    ''' Columns in it should be qualified with the table name, as BankHolidayLookupItemAsync does.
    ''' With an empty predicate and no custom sort, the query becomes "Select * from tblBankHoliday
    ''' where tblBankHoliday.RecordDeleted = 0 order by tblBankHoliday.HolidayDate".
    ''' </summary>
    Public Async Function BankHolidayLookupAsync(
                                            Optional Predicate As String = "") _
                                            As Task(Of ServerLKModelListReplyContext(Of LKBankHolidayModel))

        Dim _Result As New ServerLKModelListReplyContext(Of LKBankHolidayModel)
        Dim _ObjectList As New List(Of LKBankHolidayModel)

        Dim TableName = "tblBankHoliday"
        If UseMasterDatabase Then TableName &= "Master"


        Dim _SelectSql As String = ""

        ' The base class's sort text is appended verbatim, so it must include its own "order by".
        ' Empty text falls back to holiday date order.
        Dim OrderBy As String = GetLookupListSortOrder()
        If OrderBy = "" Then OrderBy = $"order by {TableName}.HolidayDate"

        _SelectSql = LookupSQL()


        If Predicate = "" Then
            _SelectSql &= $" where {TableName}.RecordDeleted = 0 {OrderBy}"
        Else

            _SelectSql &= $" where ({Predicate}) and {TableName}.RecordDeleted = 0 {OrderBy}"
        End If


        Using _DBConnection As New DatabaseConnection
            Using selectCMD As New SqliteCommand(_SelectSql, _DBConnection.Connection)
                Try
                    selectCMD.CommandType = CommandType.Text
                    ' Each row goes through ReadLookup. A parse failure there lands in the Catch
                    ' below, and the partial list is discarded.
                    Using sdr As SqliteDataReader = Await selectCMD.ExecuteReaderAsync
                        While sdr.Read
                            _ObjectList.Add(ReadLookup(sdr))
                        End While
                    End Using

                    ' ModelList is assigned only on success. On the error path it is left as the
                    ' reply context initialises it.
                    _Result.ModelList = _ObjectList
                    Return _Result
                Catch ex As Exception
                    _Result.Success = False
                    _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCMD)

                    Return _Result
                End Try
            End Using
        End Using


    End Function

    ''' <summary>
    ''' Builds a predicate that matches one key, then takes the first match. A missing or
    ''' soft-deleted key gives a Nothing Model with no error. A lookup failure copies the error
    ''' context into the result.
    ''' </summary>
    Public Async Function BankHolidayLookupItemAsync(BankHoliday As Guid) As Task(Of ServerLKModelReplyContext(Of LKBankHolidayModel))
        Dim _Result As New ServerLKModelReplyContext(Of LKBankHolidayModel)
        Dim _TableName = If(UseMasterDatabase, "tblBankHolidayMaster", "tblBankHoliday")

        Dim _lookupResponse = Await BankHolidayLookupAsync(String.Format(_TableName & ".BankHoliday = '{0}'", BankHoliday))
        If _lookupResponse.Success Then
            _Result.Model = _lookupResponse.ModelList.FirstOrDefault
        Else
            _Result.SetError(_lookupResponse.ErrorContext)
        End If

        Return _Result
    End Function

#End Region

#Region "Base Model Functions"

    ''' <summary>
    ''' Booleans interpolate as "True" or "False", so the defaults give
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000" for the
    ''' "BankHoliday/GetBankHolidayModelList" route.
    ''' </summary>
    Public Async Function GetBankHolidayModelListAsync(
                                 Optional IncludeArchive As Boolean = False,
                                 Optional Offset As Integer = 0,
                                 Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of BankHolidayModel))

        Dim QueryString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await GetModelListAsync(Of BankHolidayModel)("BankHoliday/GetBankHolidayModelList", QueryString).ConfigureAwait(False)

    End Function

    Public Async Function GetBankHolidayModelAsync(
                           BankHoliday As Guid) As Task(Of ServerModelReplyContext(Of BankHolidayModel))

        ' The Guid is interpolated in its default hyphenated form.
        Dim QueryString As String = $"BankHoliday={BankHoliday}"

        Return Await GetModelAsync(Of BankHolidayModel)("BankHoliday", QueryString).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful reply. A failed update leaves the model's
    ''' pending changes in place.
    ''' </summary>
    Public Async Function UpdateBankHolidayModelAsync(BankHolidayModel As BankHolidayModel) As Task(Of ServerReplyContext)

        Dim _result = Await UpdateModelAsync("BankHoliday", BankHolidayModel).ConfigureAwait(False)

        If _result.Success Then
            BankHolidayModel.AcceptAllChanges()
        End If

        Return _result
    End Function

    ''' <summary>
    ''' Only models that are added, modified or deleted are sent. A non-empty list with none of
    ''' these still sends an empty list. An empty input returns a new reply context without calling
    ''' the service. AcceptAllChanges runs only on the models that were sent, and only after
    ''' success.
    ''' </summary>
    Public Async Function UpdateBankHolidayModelListAsync(BankHolidayModels As List(Of BankHolidayModel)) As Task(Of ServerReplyContext)
        If BankHolidayModels.Count > 0 Then
            Dim _modifiedModels = BankHolidayModels.Where(Function(m) _
                                            m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim _result = Await UpdateModelListAsync("BankHoliday", _modifiedModels).ConfigureAwait(False)

            If _result.Success Then
                For Each model In _modifiedModels
                    model.AcceptAllChanges()
                Next
            End If

            Return _result
        End If

        Return New ServerReplyContext()
    End Function

#End Region

#Region "Sync Functions"

    ''' <summary>
    ''' Passes every argument unchanged to the base GetToSyncAsync under the "BankHoliday" name.
    ''' Offset and Take page through the records changed since LastSyncDateTime.
    ''' </summary>
    Public Async Function GetBankHolidayToSyncAsync(LastSyncDateTime As Date,
                                    Offset As Integer,
                                    Take As Integer,
                                    CustomerID As Guid,
                                    Owner As Guid,
                                    SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of BankHolidayModel))

        Return Await GetToSyncAsync(Of BankHolidayModel)("BankHoliday",
                                      LastSyncDateTime,
                                      Offset,
                                      Take,
                                      CustomerID,
                                      Owner,
                                      SyncSplitMode).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Wraps the single model in a one-element list, so it follows the same upsert, timestamp and
    ''' transaction rules as the list version.
    ''' </summary>
    Public Async Function UpdateBankHolidayToSyncAsync(RecordInSync As Boolean, BankHolidayModel As BankHolidayModel) As Task(Of ServerReplyContext)
        Dim _result = Await UpdateBankHolidayListToSyncAsync(RecordInSync, New List(Of BankHolidayModel) From {BankHolidayModel})

        Return _result
    End Function

#End Region
End Class
