' Keeps ledger codes in two places: a local SQLite table and a remote service reached through
' inherited model and sync calls. ValidateLocalTable creates or rebuilds the table, which the
' local methods then read and write. Sync code pulls changed models with GetLedgerCodeToSyncAsync,
' then stores them through UpdateLedgerCodeListToSyncAsync or removes them through the delete
' methods. In those methods RecordInSync chooses whether a row is recorded as matching the server
' or as a pending local change. Lookups return only rows whose RecordDeleted flag is 0, so a soft
' delete hides a row without removing it.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' UseMasterDatabase, UseUnauthorisedAPIService, APIKey, GetLookupListSortOrder and the generic
''' remote calls are not declared here. This class supplies the table names, the SQL and the
''' LedgerCode route names they work with.
''' </summary>
Public Class LedgerCodeProxy
Inherits TortenixBaseProxy

''' <summary>
''' Sets none of UseMasterDatabase, UseUnauthorisedAPIService or APIKey, so each keeps the value it
''' has after base construction.
''' </summary>
Public Sub New()
End Sub


    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the Boolean-only overload.
    ''' So New LedgerCodeProxy(key) and New LedgerCodeProxy(False) end up with different service
    ''' settings.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Leaves APIKey untouched and defaults UseUnauthorisedAPIService to False.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
    End Sub



#Region "SQLite"
    ''' <summary>
    ''' ReplyObject stays True when the table exists at the expected script version. It becomes
    ''' False when the table had to be created or rebuilt, so the caller can tell the two cases
    ''' apart.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim RC As New ServerObjectReplyContext(Of Boolean) With
            {
                .ReplyObject = True
            }
        ' The same naming rule is repeated in every local method: tblLedgerCode, or
        ' tblLedgerCodeMaster when UseMasterDatabase is set. All of them must agree with the
        ' tables GetCreateSQLite(UseMasterDatabase) creates.
        Dim TableName As String = "tblLedgerCode"

        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using CN As New DatabaseConnection

            Dim RecreateTable As Boolean = False
            ' Any stored version that differs from this number, higher or lower, triggers a
            ' rebuild. For example, a stored 0 against 1 drops and recreates the table, while 1
            ' against 1 keeps it.
            Dim ScriptPatchVersionNo As Integer = 1

            ' A failed version read is converted with AsServerObjectReplyContext(False) and
            ' returned before the table-existence check runs.
            Dim VersionRC = LocalDatabase.GetLocalObjectVersionNo(TableName, CN.Connection)

            If Not VersionRC.Success Then
                RC = VersionRC.AsServerObjectReplyContext(False)
                Return RC
            End If

            Dim TableRC = LocalDatabase.TableExists(TableName, CN.Connection)

            If Not TableRC.Success Then
                ' TableRC is returned as it is, so its error context reaches the caller unchanged.
                Return TableRC
            End If

            ' A missing table is created even when the stored version matches.
            If VersionRC.ReplyObject <> ScriptPatchVersionNo OrElse Not TableRC.ReplyObject Then

                ' The drop runs only when the table exists, because DROP TABLE without IF EXISTS
                ' fails in SQLite on a missing table and would abort the rebuild.
                If TableRC.ReplyObject Then
                    Dim ExecuteRC = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", CN.Connection)
                    If Not ExecuteRC.Success Then
                        RC.Success = False
                        RC.ErrorContext = ExecuteRC.ErrorContext
                        Return RC
                    End If
                End If

                ' Scripts run in list order on the same connection. The first failure stops the
                ' loop and returns its error, and later scripts are not run.
                Dim ScriptList As List(Of String) = LedgerCodeModel.GetCreateSQLite(UseMasterDatabase)

                For Each scriptText As String In ScriptList
                    Dim CreateRC = LocalDatabase.ExecuteLocalSQL(scriptText, CN.Connection)
                    If Not CreateRC.Success Then
                        RC.Success = False
                        RC.ErrorContext = CreateRC.ErrorContext
                        Return RC
                    End If
                Next
                RC.ReplyObject = False
            End If

        End Using

        Return RC
    End Function

    ''' <summary>
    ''' Maps one row of the LookupSQL result to a lookup model; the reader must already be on a row.
    ''' LedgerCode is stored as text and parsed back with Guid.Parse, which throws on malformed
    ''' text. All five columns must be non-null, since CStr, CInt and CBool throw
    ''' InvalidCastException on DBNull.Value.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKLedgerCodeModel
        Dim RC As New LKLedgerCodeModel With
            {
                .LedgerCode = Guid.Parse(CStr(sdr("LedgerCode"))),
                .LedgerCodeDsc = CStr(sdr("LedgerCodeDsc")),
                .LedgerCodeRef = CStr(sdr("LedgerCodeRef")),
                .LedgerCodeType = CInt(sdr("LedgerCodeType")),
                .Archive = CBool(sdr("Archive"))
                  }
        Return RC
    End Function

    ''' <summary>
    ''' Has no WHERE or ORDER BY, so LedgerCodeLookupAsync can append its own. For the master table
    ''' it yields "Select * from tblLedgerCodeMaster".
    ''' </summary>
    Public Function LookupSQL() As String
        Dim RC As String

        Dim tableName As String = "tblLedgerCode"

        If UseMasterDatabase Then
            tableName &= "Master"
        End If
        RC = "Select * from " & tableName & ""
        Return RC
    End Function
#End Region

#Region "tblLedgerCode"
    ''' <summary>
    ''' Upserts each model into the local table inside one transaction: a SELECT on LedgerCode
    ''' decides between UPDATE and INSERT. The Return statements leave the Using block with the
    ''' transaction uncommitted, and disposing an uncommitted ADO.NET transaction rolls it back. So
    ''' a failure on any model leaves none of the batch written.
    ''' </summary>
    Public Async Function UpdateLedgerCodeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal LedgerCodeModels As List(Of LedgerCodeModel)) As Task(Of ServerReplyContext)

        Dim RC As New Core.ServerReplyContext

        Dim TableName As String = "tblLedgerCode"

        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using CN As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, True requests a deferred transaction, so SQLite takes its
            ' write lock at the first write rather than at begin.
            Using TRAN As SqliteTransaction = CN.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model. Each use clears
                ' Parameters first so no value from the previous model carries over.
                Dim CmdCheckRecordExists As New SqliteCommand("Select [LedgerCode] from " & TableName & " where LedgerCode = @LedgerCode", CN.Connection, TRAN) With {.CommandType = CommandType.Text}
                ' The UPDATE never sets RecordDeleted, so updating a soft-deleted row leaves it
                ' hidden from lookups.
                Dim CmdUpdateRecord As New SqliteCommand("Update " & TableName & " Set [LedgerCode] = @LedgerCode,[LedgerCodeDsc] = @LedgerCodeDsc,[LedgerCodeRef] = @LedgerCodeRef,[LedgerCodeType] = @LedgerCodeType,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [LedgerCode]= @LedgerCode", CN.Connection, TRAN) With {.CommandType = CommandType.Text}
                ' Inserted rows always start with RecordDeleted 0.
                Dim CmdAddRecord As New SqliteCommand("Insert into " & TableName & "([LedgerCode],[LedgerCodeDsc],[LedgerCodeRef],[LedgerCodeType],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@LedgerCode,@LedgerCodeDsc,@LedgerCodeRef,@LedgerCodeType,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", CN.Connection, TRAN) With {.CommandType = CommandType.Text}
                Try
                    For Each LedgerCodeModel As LedgerCodeModel In LedgerCodeModels
                        Dim CheckExists As Boolean = False
                        CmdCheckRecordExists.Parameters.Clear()
                        CmdCheckRecordExists.Parameters.AddWithValue("@LedgerCode", LedgerCodeModel.LedgerCode.ToString())

                        Try
                            Using RecordReader = Await CmdCheckRecordExists.ExecuteReaderAsync
                                ' Any returned row means the code is already stored; the loop only
                                ' drains the reader.
                                While RecordReader.Read()
                                    CheckExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CmdCheckRecordExists)
                            Return RC
                        End Try


                        If CheckExists Then

                            CmdUpdateRecord.Parameters.Clear()
                            Try
                                CmdUpdateRecord.Parameters.AddWithValue("@LedgerCode", LedgerCodeModel.LedgerCode.ToString())
                                CmdUpdateRecord.Parameters.AddWithValue("@LedgerCodeDsc", LedgerCodeModel.LedgerCodeDsc)
                                CmdUpdateRecord.Parameters.AddWithValue("@LedgerCodeRef", LedgerCodeModel.LedgerCodeRef)
                                CmdUpdateRecord.Parameters.AddWithValue("@LedgerCodeType", LedgerCodeModel.LedgerCodeType)
                                CmdUpdateRecord.Parameters.AddWithValue("@Archive", LedgerCodeModel.Archive)
                                ' True marks the row as matching the server: ModifiedDateTime is
                                ' cleared and LastSyncDateTime becomes now. False marks a local
                                ' change: ModifiedDateTime becomes now and the model's own
                                ' LastSyncDateTime is kept. Both are written as local-time text in
                                ' the pattern yyyy-MM-dd HH:mm:ss.fff.
                                If RecordInSync Then
                                    CmdUpdateRecord.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    CmdUpdateRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    CmdUpdateRecord.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    CmdUpdateRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", LedgerCodeModel.LastSyncDateTime))
                                End If
                                Await CmdUpdateRecord.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                RC.Success = False
                                RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                                RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CmdUpdateRecord)
                                Return RC
                            End Try
                        Else
                            Try
                                CmdAddRecord.Parameters.Clear()
                                CmdAddRecord.Parameters.AddWithValue("@LedgerCode", LedgerCodeModel.LedgerCode.ToString())
                                CmdAddRecord.Parameters.AddWithValue("@LedgerCodeDsc", LedgerCodeModel.LedgerCodeDsc)
                                CmdAddRecord.Parameters.AddWithValue("@LedgerCodeRef", LedgerCodeModel.LedgerCodeRef)
                                CmdAddRecord.Parameters.AddWithValue("@LedgerCodeType", LedgerCodeModel.LedgerCodeType)
                                CmdAddRecord.Parameters.AddWithValue("@Archive", LedgerCodeModel.Archive)
                                ' Same timestamp rule as the update branch, so a new row and an
                                ' updated row carry identical sync markers for the same
                                ' RecordInSync value.
                                If RecordInSync Then
                                    CmdAddRecord.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    CmdAddRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    CmdAddRecord.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    CmdAddRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", LedgerCodeModel.LastSyncDateTime))
                                End If
                                Await CmdAddRecord.ExecuteNonQueryAsync()

                            Catch ex As Exception
                                RC.Success = False
                                RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                                RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CmdAddRecord)
                                Return RC
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches exceptions raised outside the per-command handlers. Here no single
                    ' command applies, so the connection string is recorded instead.
                    RC.Success = False
                    RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    RC.ErrorContext.AdditionalInformation = "Connection String : " & CN.Connection.ConnectionString
                    Return RC
                End Try
                ' This point is reached only after the loop ends. The Return paths above skip
                ' the commit.
                TRAN.Commit()
            End Using
        End Using

        Return RC

    End Function

    ''' <summary>
    ''' With RecordInSync True the row is deleted outright. With False it is only flagged
    ''' RecordDeleted = 1, so lookups stop returning it while the row stays in the table. A code
    ''' that is not stored changes no rows and raises no error.
    ''' </summary>
    Public Async Function DeleteLedgerCodeToSyncAsync(ByVal RecordInSync As Boolean, ByVal LedgerCode As Guid) As Task(Of ServerReplyContext)

        Dim RC As New Core.ServerReplyContext

        Dim TableName As String = "tblLedgerCode"

        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using CN As New DatabaseConnection

            Using TRAN As SqliteTransaction = CN.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using CmdDeleteRecord As New SqliteCommand("Delete from " & TableName & " where [LedgerCode] = @LedgerCode", CN.Connection, TRAN)
                        CmdDeleteRecord.CommandType = CommandType.Text

                        Try
                            CmdDeleteRecord.Parameters.AddWithValue("@LedgerCode", LedgerCode.ToString())
                            Await CmdDeleteRecord.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' Errors are recorded in RC without returning, so control still
                            ' reaches the commit below. The caller learns of a failure only from
                            ' RC.Success.
                            RC.Success = False
                            RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CmdDeleteRecord)
                        End Try
                    End Using
                Else
                    Using CmdUpdateRecord As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [LedgerCode] = @LedgerCode", CN.Connection, TRAN)
                        CmdUpdateRecord.CommandType = CommandType.Text
                        Try
                            CmdUpdateRecord.Parameters.AddWithValue("@LedgerCode", LedgerCode.ToString())
                            Await CmdUpdateRecord.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CmdUpdateRecord)
                        End Try
                    End Using
                End If
                TRAN.Commit()
            End Using
        End Using

        Return RC

    End Function


    ''' <summary>
    ''' List form of DeleteLedgerCodeToSyncAsync, applied by one statement over all the codes, with
    ''' the same RecordInSync choice between hard delete and RecordDeleted flag.
    ''' </summary>
    Public Async Function DeleteLedgerCodeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncLedgerCodeGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim RC As New Core.ServerReplyContext

        Dim TableName As String = "tblLedgerCode"

        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Quotes each Guid in its default ToString form, the same form used when rows are written,
        ' so the values compare equal to the stored text. Two codes a and b give 'a','b'.
        Dim syncUpsString As String = ""
        For Each deleteObjectGuid As Guid In syncLedgerCodeGuids
            If syncUpsString <> "" Then
                syncUpsString &= ","
            End If
            syncUpsString &= "'" & deleteObjectGuid.ToString() & "'"
        Next

        Using CN As New DatabaseConnection
            Using TRAN As SqliteTransaction = CN.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using CmdDeleteRecord As New SqliteCommand("Delete from " & TableName & " where [LedgerCode] In (" & syncUpsString & ")", CN.Connection, TRAN)
                        CmdDeleteRecord.CommandType = CommandType.Text

                        Try

                            Await CmdDeleteRecord.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            RC.Success = False
                            RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CmdDeleteRecord)
                        End Try
                    End Using
                Else
                    Using CmdUpdateRecord As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [LedgerCode] In (" & syncUpsString & ")", CN.Connection, TRAN)
                        CmdUpdateRecord.CommandType = CommandType.Text
                        Try

                            Await CmdUpdateRecord.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' As in the single-code delete, the error is recorded without
                            ' returning and the commit below still runs.
                            RC.Success = False
                            RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CmdUpdateRecord)
                        End Try
                    End Using
                End If
                TRAN.Commit()
            End Using
        End Using


        Return RC

    End Function


    ''' <summary>
    ''' Returns live lookup rows, optionally narrowed by Predicate. Predicate is SQL text placed in
    ''' the WHERE clause and may qualify columns with the table name, as LedgerCodeLookupItemAsync
    ''' does.
    ''' </summary>
    Public Async Function LedgerCodeLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKLedgerCodeModel))
        Dim RC As New ServerLKModelListReplyContext(Of LKLedgerCodeModel)
        Dim LKLedgerCodeModels As New List(Of LKLedgerCodeModel)

        Dim TableName As String = "tblLedgerCode"

        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim customWHERE As String = ""

        ' A non-empty order from GetLookupListSortOrder is used as is; only when it is empty do
        ' rows sort by description.
        Dim Order As String = GetLookupListSortOrder()

        If Order = "" Then
            Order = "order by " & TableName & ".LedgerCodeDsc"
        End If
        customWHERE = LookupSQL()

        ' Predicate is wrapped in parentheses so an OR inside it cannot bypass the RecordDeleted
        ' filter. With Predicate X on the local table and the default order, the SQL becomes:
        ' Select * from tblLedgerCode where (X) and tblLedgerCode.RecordDeleted = 0 order by
        ' tblLedgerCode.LedgerCodeDsc.
        If Predicate = "" Then
            customWHERE &= " where " & TableName & ".RecordDeleted = 0 " & Order
        Else
            customWHERE &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & Order
        End If

        Using CN As New DatabaseConnection

            Using CMD As New SqliteCommand(customWHERE, CN.Connection)

                Try
                    CMD.CommandType = CommandType.Text
                    Using RecordReader = Await CMD.ExecuteReaderAsync
                        While RecordReader.Read()
                            LKLedgerCodeModels.Add(LedgerCodeProxy.ReadLookup(RecordReader))
                        End While
                    End Using
                    ' Both the success and the catch path return from inside the Try, so control
                    ' never reaches the end of the function.
                    RC.ModelList = LKLedgerCodeModels
                    Return RC
                Catch ex As Exception
                    RC.Success = False
                    RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD)
                    Return RC
                End Try

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reuses LedgerCodeLookupAsync with an equality predicate on the code, so soft-deleted rows
    ''' are excluded just as in list lookups. String.Format writes the Guid in the same default form
    ''' stored by the write methods. Model is Nothing when no matching live row exists.
    ''' </summary>
    Public Async Function LedgerCodeLookupItemAsync(ByVal LedgerCode As Guid) As Task(Of ServerLKModelReplyContext(Of LKLedgerCodeModel))
        Dim RC As New ServerLKModelReplyContext(Of LKLedgerCodeModel)

        Dim TableName As String
        If UseMasterDatabase Then
            TableName = "tblLedgerCodeMaster"
        Else
            TableName = "tblLedgerCode"
        End If

        Dim Predicate As String = String.Format(TableName & ".LedgerCode = '{0}'", LedgerCode)
        Dim LookupRC As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await LedgerCodeLookupAsync(Predicate)
        If LookupRC.Success Then
            RC.Model = LookupRC.ModelList.FirstOrDefault()
        Else
            RC.SetError(LookupRC.ErrorContext)
        End If
        Return RC
    End Function

#End Region


#Region "LedgerCode"

    ''' <summary>
    ''' Booleans format as True or False, so the defaults send
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000. ConfigureAwait(False) lets the
    ''' continuation run without returning to the caller's context.
    ''' </summary>
    Public Async Function GetLedgerCodeModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of LedgerCodeModel))
        Dim QSP As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await GetModelListAsync(Of LedgerCodeModel)("LedgerCode/GetLedgerCodeModelList", QSP).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The Guid is sent in its default hyphenated text form as the LedgerCode query value.
    ''' </summary>
    Public Async Function GetLedgerCodeModelAsync(ByVal LedgerCode As Guid) As Task(Of ServerModelReplyContext(Of LedgerCodeModel))

        Dim QSP As String = String.Format("LedgerCode={0}", LedgerCode)

        Dim ModelRC As ServerModelReplyContext(Of LedgerCodeModel) = Await GetModelAsync(Of LedgerCodeModel)("LedgerCode", QSP).ConfigureAwait(False)

        Return ModelRC

    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after the server reports success. A failed update leaves the
    ''' model's change state as it was, so it can be sent again.
    ''' </summary>
    Public Async Function UpdateLedgerCodeModelAsync(ByVal LedgerCodeModel As LedgerCodeModel) As Task(Of ServerReplyContext)

        Dim RC As ServerReplyContext = Await UpdateModelAsync(Of LedgerCodeModel)("LedgerCode", LedgerCodeModel).ConfigureAwait(False)

        If RC.Success Then
            LedgerCodeModel.AcceptAllChanges()
        End If

        Return RC

    End Function

    ''' <summary>
    ''' An empty input list makes no remote call and returns a new ServerReplyContext. Otherwise
    ''' only the changed models are sent, and only those have their changes accepted after success.
    ''' A non-empty list with no changed models still calls UpdateModelListAsync, with an empty
    ''' list.
    ''' </summary>
    Public Async Function UpdateLedgerCodeModelListAsync(ByVal LedgerCodeModels As List(Of LedgerCodeModel)) As Task(Of ServerReplyContext)
        If LedgerCodeModels.Count > 0 Then
            ' Or is the non-short-circuit operator in Visual Basic, so IsAddedOrModified and
            ' IsDeleted are both read for every model.
            Dim SelectedModels As List(Of LedgerCodeModel) = LedgerCodeModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList()
            Dim RC As ServerReplyContext = Await UpdateModelListAsync(Of LedgerCodeModel)("LedgerCode", SelectedModels).ConfigureAwait(False)
            If RC.Success Then
                For Each LedgerCodeModel As LedgerCodeModel In SelectedModels
                    LedgerCodeModel.AcceptAllChanges()
                Next
            End If
            Return RC
        Else
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Passes every argument straight to GetToSyncAsync on the LedgerCode route; paging, owner
    ''' filtering and the split mode are applied there.
    ''' </summary>
    Public Async Function GetLedgerCodeToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of LedgerCodeModel))

        Dim LedgerCodeModelListRC As ServerLKModelListReplyContext(Of LedgerCodeModel) = Await GetToSyncAsync(Of LedgerCodeModel)("LedgerCode", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

        Return LedgerCodeModelListRC

    End Function


    ''' <summary>
    ''' Single-model wrapper, so the model gets the list method's transaction, upsert and timestamp
    ''' rules unchanged.
    ''' </summary>
    Public Async Function UpdateLedgerCodeToSyncAsync(ByVal RecordInSync As Boolean, ByVal LedgerCodeModel As LedgerCodeModel) As Task(Of ServerReplyContext)

        Dim LedgerCodeModels As New List(Of LedgerCodeModel)
        LedgerCodeModels.Add(LedgerCodeModel)

        Dim RC As ServerReplyContext = Await UpdateLedgerCodeListToSyncAsync(RecordInSync, LedgerCodeModels)

        Return RC

    End Function


#End Region

End Class
