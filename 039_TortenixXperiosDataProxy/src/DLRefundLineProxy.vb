' Keeps a local SQLite copy of refund-line records and passes model reads, writes and sync fetches
' to a remote service through helpers inherited from TortenixBaseProxy. Each local method rebuilds
' the table name from UseMasterDatabase: it is tblDLRefundLine, with "Master" appended when the
' flag is set. The flag chosen at construction therefore decides which table every call touches.
' The local update, delete and lookup methods assume the table exists, and ValidateLocalTable
' creates or rebuilds it when it is missing or its stored version differs. Local writes run inside
' one transaction per call and catch command exceptions into the returned reply context.
Imports System.Text.Json
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLRefundLineProxy
    Inherits TortenixBaseProxy

#Region "Constructor"

    ''' <summary>
    ''' Sets nothing, so APIKey, UseMasterDatabase and UseUnauthorisedAPIService keep whatever
    ''' values the base class gives them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload that takes no
    ''' key, so leaving it out gives different values depending on which overload is called.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' APIKey is not set here and keeps the base class value.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub


#End Region

#Region "Local Database"

    ''' <summary>
    ''' ReplyObject reports whether existing data was kept. It is True when the table already exists
    ''' at the current version, False when the table has just been created empty, and False with
    ''' Success False when a step fails.
    ''' </summary>
    Public Function ValidateLocalTable() As Core.ServerObjectReplyContext(Of Boolean)

        Dim RetVal As ServerObjectReplyContext(Of Boolean)
        RetVal = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim LocalTableName = "tblDLRefundLine"
        If UseMasterDatabase Then
            LocalTableName += "Master"
        End If

        Using Conn = New DatabaseConnection
            ' Raise this number whenever the statements from GetCreateSQLite change, so that
            ' tables built with the older layout are dropped and rebuilt on the next validation.
            Dim CurrentVersionNo = 1
            Dim LocalVersionNo = LocalDatabase.GetLocalObjectVersionNo(LocalTableName, Conn.Connection)
            If Not LocalVersionNo.Success Then
                ' The version lookup's error is carried over into a Boolean reply whose
                ' ReplyObject is False.
                RetVal = LocalVersionNo.AsServerObjectReplyContext(Of Boolean)(False)
                Return RetVal
            End If
            Dim TableExists = LocalDatabase.TableExists(LocalTableName, Conn.Connection)
            If Not TableExists.Success Then
                ' The existence check's reply is returned as it is, so the caller receives that
                ' call's own error context.
                Return TableExists
            End If
            ' For example, stored version 1 with the table present skips this block and
            ' ReplyObject stays True. Stored version 0 with the table present drops the table and
            ' creates it again. A missing table is created without a drop.
            If LocalVersionNo.ReplyObject <> CurrentVersionNo OrElse TableExists.ReplyObject = False Then
                If TableExists.ReplyObject = True Then
                    'We drop the table here 
                    Dim DropTable = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "", Conn.Connection)
                    If Not DropTable.Success Then
                        RetVal.Success = False
                        RetVal.ErrorContext = DropTable.ErrorContext
                        Return RetVal
                    End If
                End If
                'We create the table here
                Dim StructureSQL = DLRefundLineModel.GetCreateSQLite(UseMasterDatabase)
                ' Statements run in order and stop at the first failure; no transaction wraps
                ' them, so statements that ran before the failure stay applied.
                For Each SQL In StructureSQL
                    Dim CreateTable = LocalDatabase.ExecuteLocalSQL(SQL, Conn.Connection)
                    If Not CreateTable.Success Then
                        RetVal.Success = False
                        RetVal.ErrorContext = CreateTable.ErrorContext
                        Return RetVal
                    End If
                Next
                'Reset RetVal as a new table will not hold any data
                RetVal.ReplyObject = False
            End If
        End Using
        Return RetVal
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model by column name, so the column names must match
    ''' the table built from GetCreateSQLite. The two IDs are stored as text and read back with
    ''' Guid.Parse, so a malformed or NULL value throws; DLRefundLineLookupAsync catches that and
    ''' reports it. CardTransaction goes through the nullable helper because it may be NULL.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKDLRefundLineModel
        Return New LKDLRefundLineModel With
        {
            .TransLineID = Guid.Parse(CStr(sdr.Item("TransLineID"))),
            .TransID = Guid.Parse(CStr(sdr.Item("TransID"))),
            .RefundType = CType(sdr.Item("RefundType"), Byte),
            .CardTransaction = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("CardTransaction"), "Guid"),
            .ManualRef = CType(sdr.Item("ManualRef"), String),
            .TransValue = CType(sdr.Item("TransValue"), Decimal)
        }
    End Function

    ''' <summary>
    ''' Returns a bare select with no WHERE clause, because DLRefundLineLookupAsync appends its own
    ''' WHERE and ORDER BY text directly after it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim LocalTableName As String = "tblDLRefundLine"
        If UseMasterDatabase Then
            LocalTableName += "Master"
        End If

        Return "Select * from " & LocalTableName & ""
    End Function

#End Region

#Region "Update / Delete"


    ''' <summary>
    ''' Wraps the single model in a list so it takes the same search, update or insert path and the
    ''' same transaction as a batch.
    ''' </summary>
    Public Async Function UpdateDLRefundLineToSyncAsync(RecordInSync As Boolean, DLRefundLineModel As DLRefundLineModel) As Task(Of ServerReplyContext)
        Return Await UpdateDLRefundLineListToSyncAsync(RecordInSync, New List(Of DLRefundLineModel) From {DLRefundLineModel})
    End Function

    ''' <summary>
    ''' Upserts each model: it searches by TransLineID, updates the row if one is found and inserts
    ''' it otherwise. All models share one transaction that is committed only after every model
    ''' succeeds. Any earlier return skips Commit, and disposing the uncommitted transaction rolls
    ''' the whole batch back. RecordInSync True marks the row as matching the server. False stamps
    ''' it as locally modified and keeps the model's last sync time.
    ''' </summary>
    Public Async Function UpdateDLRefundLineListToSyncAsync(RecordInSync As Boolean, DLRefundLineModels As List(Of DLRefundLineModel)) As Task(Of ServerReplyContext)

        'Prepare the Return Value
        Dim RetVal As New ServerReplyContext

        Dim LocalTableName = "tblDLRefundLine"
        If UseMasterDatabase Then
            LocalTableName += "Master"
        End If

        Using Conn = New DatabaseConnection()

            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so SQLite
            ' takes its write lock at the first write rather than at once.
            Using NT = Conn.Connection.BeginTransaction(True)
                ' The three commands are built once, bound to the open transaction as
                ' Microsoft.Data.Sqlite requires for commands on that connection, and reused for
                ' each model by clearing their parameters.
                Dim SearchCmd As New SqliteCommand("Select [TransLineID] from " & LocalTableName & " where TransLineID = @TransLineID", Conn.Connection, NT)
                SearchCmd.CommandType = CommandType.Text

                Dim UpdateCmd As New SqliteCommand("Update " & LocalTableName & " Set [TransLineID] = @TransLineID,[TransID] = @TransID,[RefundType] = @RefundType,[CardTransaction] = @CardTransaction,[ManualRef] = @ManualRef,[TransValue] = @TransValue,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TransLineID]= @TransLineID", Conn.Connection, NT)
                UpdateCmd.CommandType = CommandType.Text

                ' The insert sets RecordDeleted to 0 explicitly. The update leaves RecordDeleted
                ' untouched, so updating a soft-deleted row keeps it hidden from lookups.
                Dim InsertCmd As New SqliteCommand("Insert into " & LocalTableName & "([TransLineID],[TransID],[RefundType],[CardTransaction],[ManualRef],[TransValue],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TransLineID,@TransID,@RefundType,@CardTransaction,@ManualRef,@TransValue,@ModifiedDateTime,@LastSyncDateTime,0)", Conn.Connection, NT)
                InsertCmd.CommandType = CommandType.Text


                'Process the model updates
                Try
                    For Each model In DLRefundLineModels

                        ' Reset for each model so that a match found for an earlier model does not
                        ' turn this one into an update.
                        Dim RecordsFound As Boolean = False

                        'Search
                        SearchCmd.Parameters.Clear()
                        ' IDs are bound as Guid text, the same form that ReadLookup parses back. A
                        ' different textual form of the same Guid would not match the stored
                        ' value.
                        SearchCmd.Parameters.AddWithValue("@TransLineID", model.TransLineID.ToString)
                        Try
                            Using Reader = Await SearchCmd.ExecuteReaderAsync
                                ' The loop only detects whether a row exists; the returned values
                                ' are not used.
                                Do While Reader.Read()
                                    RecordsFound = True
                                Loop
                            End Using
                        Catch ex As Exception
                            RetVal.Success = False
                            RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SearchCmd)
                            ' Returning here skips Commit, so rows already written for earlier
                            ' models in the batch are rolled back as well.
                            Return RetVal
                        End Try

                        'Update
                        If RecordsFound Then
                            'If an item was found we update
                            UpdateCmd.Parameters.Clear()
                            Try
                                UpdateCmd.Parameters.AddWithValue("@TransLineID", model.TransLineID.ToString)
                                UpdateCmd.Parameters.AddWithValue("@TransID", model.TransID.ToString)
                                UpdateCmd.Parameters.AddWithValue("@RefundType", model.RefundType)
                                UpdateCmd.Parameters.AddWithValue("@CardTransaction", CoreFunctions.SetSQLiteNullable(model.CardTransaction, "Guid"))
                                UpdateCmd.Parameters.AddWithValue("@ManualRef", model.ManualRef)
                                UpdateCmd.Parameters.AddWithValue("@TransValue", model.TransValue)
                                ' RecordInSync True clears ModifiedDateTime and sets
                                ' LastSyncDateTime to the current local time. False sets
                                ' ModifiedDateTime to now and copies the model's LastSyncDateTime.
                                ' Both use the yyyy-MM-dd HH:mm:ss.fff text format.
                                If RecordInSync Then
                                    UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' Keeping the model's own sync time lets the row hold both its
                                    ' last sync and a newer local modification time.
                                    UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                                End If
                                Await UpdateCmd.ExecuteNonQueryAsync
                            Catch ex As Exception
                                RetVal.Success = False
                                RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCmd)
                                Return RetVal
                            End Try
                            ' Skips the insert below, because the row was already updated.
                            Continue For
                        End If

                        ' Reached only when the search found no row for this TransLineID.
                        Try
                            InsertCmd.Parameters.Clear()
                            InsertCmd.Parameters.AddWithValue("@TransLineID", model.TransLineID.ToString)
                            InsertCmd.Parameters.AddWithValue("@TransID", model.TransID.ToString)
                            InsertCmd.Parameters.AddWithValue("@RefundType", model.RefundType)
                            InsertCmd.Parameters.AddWithValue("@CardTransaction", CoreFunctions.SetSQLiteNullable(model.CardTransaction, "Guid"))
                            InsertCmd.Parameters.AddWithValue("@ManualRef", model.ManualRef)
                            InsertCmd.Parameters.AddWithValue("@TransValue", model.TransValue)
                            If RecordInSync Then
                                InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                            Else
                                InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", model.LastSyncDateTime))
                            End If
                            Await InsertCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            RetVal.Success = False
                            RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCmd)
                            Return RetVal
                        End Try
                    Next
                Catch ex As Exception
                    ' This outer handler catches anything the inner handlers did not and records
                    ' the connection string instead of the command text.
                    RetVal.Success = False
                    RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    RetVal.ErrorContext.AdditionalInformation = "Connection String : " & Conn.Connection.ConnectionString
                    Return RetVal
                End Try
                ' Reached only when every model has been written without error.
                NT.Commit()
            End Using
        End Using
        Return RetVal

    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False only sets RecordDeleted to 1, which keeps
    ''' the row in the table but hides it from DLRefundLineLookupAsync, since that method filters on
    ''' RecordDeleted = 0. An ID with no matching row changes nothing.
    ''' </summary>
    Public Async Function DeleteDLRefundLineToSyncAsync(RecordInSync As Boolean, TransLineID As Guid) As Task(Of ServerReplyContext)

        'Prepare the Return Value
        Dim RetVal As New ServerReplyContext

        Dim LocalTableName = "tblDLRefundLine"
        If UseMasterDatabase Then
            LocalTableName += "Master"
        End If

        Using Conn = New DatabaseConnection()
            Using NT = Conn.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using DeleteCmd As New SqliteCommand("Delete from " & LocalTableName & " where [TransLineID] = @TransLineID", Conn.Connection, NT)
                        With DeleteCmd
                            .CommandType = CommandType.Text
                            Try
                                .Parameters.AddWithValue("@TransLineID", TransLineID.ToString)
                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                RetVal.Success = False
                                RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
                            End Try
                        End With
                    End Using
                Else
                    Using DeleteCmd As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [TransLineID] = @TransLineID", Conn.Connection, NT)
                        With DeleteCmd
                            .CommandType = CommandType.Text
                            Try
                                .Parameters.AddWithValue("@TransLineID", TransLineID.ToString)
                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                RetVal.Success = False
                                RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
                            End Try
                        End With
                    End Using
                End If
                NT.Commit()
            End Using
        End Using

        Return RetVal

    End Function

    ''' <summary>
    ''' Does the same hard or soft delete as DeleteDLRefundLineToSyncAsync, but for many IDs in a
    ''' single statement with an IN list instead of a bound parameter.
    ''' </summary>
    Public Async Function DeleteDLRefundLineListToSyncAsync(RecordInSync As Boolean, syncTransLineIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        'Prepare the Return Value
        Dim RetVal As New ServerReplyContext

        Dim LocalTableName = "tblDLRefundLine"
        If UseMasterDatabase Then
            LocalTableName += "Master"
        End If

        Dim DeleteStatement As String = ""
        ' Builds a comma-separated list of quoted Guid strings in the same text form used when
        ' rows are written. For example, two IDs give 'id1','id2', with the comma added only
        ' before the second and later entries.
        For Each g In syncTransLineIDGuids
            If Not DeleteStatement = "" Then
                DeleteStatement += ","
            End If
            DeleteStatement += "'" & g.ToString & "'"
        Next

        Using Conn = New DatabaseConnection()
            Using NT = Conn.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using DeleteCmd As New SqliteCommand("Delete from " & LocalTableName & " where [TransLineID] In (" & DeleteStatement & ")", Conn.Connection, NT)
                        With DeleteCmd
                            .CommandType = CommandType.Text
                            Try
                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                RetVal.Success = False
                                RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
                            End Try
                        End With
                    End Using
                Else
                    Using DeleteCmd As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [TransLineID] In (" & DeleteStatement & ")", Conn.Connection, NT)
                        With DeleteCmd
                            .CommandType = CommandType.Text
                            Try
                                Await .ExecuteNonQueryAsync
                            Catch ex As Exception
                                RetVal.Success = False
                                RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCmd)
                            End Try
                        End With
                    End Using
                End If
                NT.Commit()
            End Using
        End Using

        Return RetVal

    End Function

#End Region

#Region "Lookup"

    ''' <summary>
    ''' Returns every row that is not soft-deleted and matches the optional predicate, which is raw
    ''' SQL text placed into the WHERE clause. Column references in the predicate should be
    ''' qualified with the same table name used here. Rows are mapped with ReadLookup. A read or
    ''' mapping error yields Success False and leaves ModelList unset.
    ''' </summary>
    Public Async Function DLRefundLineLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDLRefundLineModel))

        Dim RetVal As New ServerLKModelListReplyContext(Of LKDLRefundLineModel)
        Dim LocalList As New List(Of LKDLRefundLineModel)

        Dim LocalTableName = "tblDLRefundLine"
        If UseMasterDatabase Then
            LocalTableName += "Master"
        End If

        'Check for the presence of a 3rd Order By clause
        Dim SearchSQL As String = ""
        Dim OrderSQL As String = GetLookupListSortOrder()
        If OrderSQL = "" Then
            ' When the base class supplies no sort order, results fall back to ordering by
            ' TransID.
            OrderSQL = "order by " & LocalTableName & ".TransID"
        End If

        'Base SQL
        SearchSQL = LookupSQL()
        ' Wrapping the predicate in parentheses keeps an OR inside it from bypassing the
        ' RecordDeleted filter. For example, "A OR B" becomes "where (A OR B) and
        ' tblDLRefundLine.RecordDeleted = 0 order by tblDLRefundLine.TransID".
        If Predicate = "" Then
            SearchSQL += " where " & LocalTableName & ".RecordDeleted = 0 " & OrderSQL
        Else
            SearchSQL += " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & OrderSQL
        End If

        Using Conn = New DatabaseConnection()
            ' This read-only query runs without a transaction, unlike the update and delete
            ' methods.
            Using SearchCmd As New SqliteCommand(SearchSQL, Conn.Connection)
                With SearchCmd
                    Try
                        .CommandType = CommandType.Text
                        Using Reader = Await .ExecuteReaderAsync
                            Do While Reader.Read()
                                LocalList.Add(ReadLookup(Reader))
                            Loop
                        End Using
                        RetVal.ModelList = LocalList
                    Catch ex As Exception
                        RetVal.Success = False
                        RetVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        RetVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SearchCmd)
                    End Try
                End With
            End Using
        End Using
        Return RetVal

    End Function

    ''' <summary>
    ''' Qualifies the TransLineID filter with the same table name the lookup uses and takes the
    ''' first row. Model is Nothing when no row matches or when the row is soft-deleted.
    ''' </summary>
    Public Async Function DLRefundLineLookupItemAsync(TransLineID As Guid) As Task(Of ServerLKModelReplyContext(Of LKDLRefundLineModel))
        Dim RetVal As New ServerLKModelReplyContext(Of LKDLRefundLineModel)
        Dim LocalTableName = If(UseMasterDatabase, "tblDLRefundLineMaster", "tblDLRefundLine")
        Dim ListResult = Await DLRefundLineLookupAsync(String.Format(LocalTableName & ".TransLineID = '{0}'", TransLineID))
        If ListResult.Success Then
            RetVal.Model = ListResult.ModelList.FirstOrDefault
        Else
            RetVal.SetError(ListResult.ErrorContext, "")
        End If
        Return RetVal
    End Function

    ''' <summary>
    ''' The Guid is formatted inside quotes to match the stored text. Rows whose CardTransaction is
    ''' NULL never match.
    ''' </summary>
    Public Async Function DLRefundLineLookupByCardTransactionAsync(CardTransaction As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLRefundLineModel))
        Dim LocalTableName = If(UseMasterDatabase, "tblDLRefundLineMaster", "tblDLRefundLine")
        Return Await DLRefundLineLookupAsync(String.Format("{0}.CardTransaction = '{1}'", LocalTableName, CardTransaction))
    End Function

    ''' <summary>
    ''' Returns every live row for one transaction ID, in the lookup's sort order.
    ''' </summary>
    Public Async Function DLRefundLineLookupByTransIDAsync(TransID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLRefundLineModel))
        Dim LocalTableName = If(UseMasterDatabase, "tblDLRefundLineMaster", "tblDLRefundLine")
        Return Await DLRefundLineLookupAsync(String.Format("{0}.TransID = '{1}'", LocalTableName, TransID))
    End Function


#End Region

#Region "Model Methods"

#Region "Get Methods"

    ''' <summary>
    ''' Builds a query string in which the Boolean formats as True or False, then calls the base
    ''' list helper on the named endpoint. Take defaults to 10000 rows per call, and
    ''' ConfigureAwait(False) lets the continuation run without the caller's context.
    ''' </summary>
    Public Async Function GetDLRefundLineModelListAsync(Optional IncludeArchive As Boolean = False,
                                                        Optional Offset As Integer = 0,
                                                        Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DLRefundLineModel))
        Dim Parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of DLRefundLineModel)("DLRefundLine/GetDLRefundLineModelList", Parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Unlike the list methods, this one calls the bare DLRefundLine endpoint with a single
    ''' TransLineID parameter.
    ''' </summary>
    Public Async Function GetDLRefundLineModelAsync(TransLineID As Guid) As Task(Of ServerModelReplyContext(Of DLRefundLineModel))
        Dim Parameters As String = String.Format("TransLineID={0}", TransLineID)
        Return Await GetModelAsync(Of DLRefundLineModel)("DLRefundLine", Parameters).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Sends the card transaction Guid as a query parameter and returns the service's list
    ''' unchanged.
    ''' </summary>
    Public Async Function GetDLRefundLineModelListByCardTransactionAsync(CardTransaction As Guid) As Task(Of ServerModelListReplyContext(Of DLRefundLineModel))
        Dim Parameters As String = String.Format("CardTransaction={0}", CardTransaction)
        Return Await GetModelListAsync(Of DLRefundLineModel)("DLRefundLine/GetDLRefundLineModelListByCardTransaction", Parameters).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Sends the transaction Guid as a query parameter to the ByTransID list endpoint.
    ''' </summary>
    Public Async Function GetDLRefundLineModelListByTransIDAsync(TransID As Guid) As Task(Of ServerModelListReplyContext(Of DLRefundLineModel))
        Dim Parameters As String = String.Format("TransID={0}", TransID)
        Return Await GetModelListAsync(Of DLRefundLineModel)("DLRefundLine/GetDLRefundLineModelListByTransID", Parameters).ConfigureAwait(False)
    End Function


#End Region

#Region "Update Methods"

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful send, so a failed send leaves the model's
    ''' change state as it was.
    ''' </summary>
    Public Async Function UpdateDLRefundLineModelAsync(DLRefundLineModel As DLRefundLineModel) As Task(Of ServerReplyContext)
        Dim RetVal = Await UpdateModelAsync(Of DLRefundLineModel)("DLRefundLine", DLRefundLineModel).ConfigureAwait(False)
        If RetVal.Success Then
            DLRefundLineModel.AcceptAllChanges()
        End If
        Return RetVal
    End Function

    ''' <summary>
    ''' Sends only models that are added, modified or deleted, and accepts changes on exactly those
    ''' models after success. An empty input list returns a new reply without any remote call. A
    ''' list with no changed models still makes the call, with an empty list.
    ''' </summary>
    Public Async Function UpdateDLRefundLineModelListAsync(DLRefundLineModels As List(Of DLRefundLineModel)) As Task(Of ServerReplyContext)
        If DLRefundLineModels.Count > 0 Then
            Dim ModelsToUpdate = DLRefundLineModels.Where(Function(m As DLRefundLineModel) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim RetVal = Await UpdateModelListAsync(Of DLRefundLineModel)("DLRefundLine", ModelsToUpdate).ConfigureAwait(False)
            If RetVal.Success Then
                For Each m In ModelsToUpdate
                    m.AcceptAllChanges()
                Next
            End If
            Return RetVal
        Else
            Return New ServerReplyContext
        End If
    End Function


#End Region

#Region "To Sync"

    ''' <summary>
    ''' Passes every argument unchanged to the base sync helper. The full models are returned inside
    ''' a lookup-list reply context.
    ''' </summary>
    Public Async Function GetDLRefundLineToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DLRefundLineModel))
        Return Await GetToSyncAsync(Of DLRefundLineModel)("DLRefundLine", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

#End Region

#End Region

End Class
