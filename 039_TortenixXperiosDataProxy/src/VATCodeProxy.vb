' Keeps a local SQLite table of VAT codes in step with a remote API and serves lookups from it.
' Every local method picks its table the same way: "tblVATCode", with "Master" appended when
' UseMasterDatabase is set, so reads and writes hit the table that ValidateLocalTable built.
' ValidateLocalTable drops and rebuilds that table when its recorded schema version is not 2 or it
' is absent, and the other local methods rely on the columns it creates. Sync methods upsert,
' hard-delete or soft-delete rows inside one transaction per call, stamping timestamps by whether
' the record is already in sync with the server. Lookup methods read rows not flagged
' RecordDeleted into LKVATCodeModel, and the remote methods hand off to base-class helpers under
' the "VATCode" resource name.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' The remote and sync methods pass through to base-class helpers (GetModelListAsync,
''' GetModelAsync, UpdateModelAsync, UpdateModelListAsync, GetToSyncAsync), and the lookup takes its
''' sort order from GetLookupListSortOrder; the constructors only set the inherited settings those
''' helpers read.
''' </summary>
Public Class VATCodeProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever the base class
    ''' starts them with.
    ''' </summary>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' With a key given, the unauthorised API service is used unless the caller passes False, and
    ''' the non-master table is used unless UseMaster is True.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Use with No API Key
    ''' </summary>
    ''' <param name="UseMaster"></param>
    ''' <param name="UseUnauthorisedAPIService"></param>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        ' Unlike the key overload, this one defaults UseUnauthorisedAPIService to False and never
        ' assigns APIKey.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "Local Database Services"

    ''' <summary>
    ''' Reply meaning: Success with ReplyObject True means the table already matched; Success with
    ''' ReplyObject False means it was just created or rebuilt and is empty; Success False means a
    ''' step failed and ErrorContext says which.
    ''' </summary>
    Public Function ValidateLocalTable() As Core.ServerObjectReplyContext(Of Boolean)
        Dim Result As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim LocalTable As String = "tblVATCode"
        If Me.UseMasterDatabase Then LocalTable += "Master"

        Using db As New DatabaseConnection
            ' Any table whose recorded version differs from this number is dropped and rebuilt on
            ' the next call, losing its rows, so raising it forces a full repull everywhere.
            Dim RequiredSchemaVersion As Integer = 2
            Dim TableSchemaVersion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTable, db.Connection)
            ' A failed version read is handed back as a Boolean reply carrying the error, before
            ' anything is dropped or created.
            If TableSchemaVersion.Success = False Then Return TableSchemaVersion.AsServerObjectReplyContext(False)

            Dim LocalTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalTable, db.Connection)
            If LocalTableExists.Success = False Then Return LocalTableExists

            ' Worked cases: recorded version 1 with the table present drops then creates; version
            ' 2 with the table missing only creates; version 2 with the table present skips the
            ' block and the method returns True.
            If TableSchemaVersion.ReplyObject <> RequiredSchemaVersion OrElse Not LocalTableExists.ReplyObject Then
                ' Either The Table needs to be add OrElse it needs to drop and recreated

                'Drop the table if it exist
                If LocalTableExists.ReplyObject = True Then
                    ' These statements run on the connection without a transaction, so each takes
                    ' effect as it runs; the first failure returns at once with that statement's
                    ' error and leaves earlier statements applied.
                    Dim dropResult = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTable & "", db.Connection)
                    If dropResult.Success = False Then
                        Result.Success = False
                        Result.ErrorContext = dropResult.ErrorContext
                        Return Result
                    End If
                End If

                'Add/ReAdd the table
                Dim CreateSQLite As List(Of String) = VATCodeModel.GetCreateSQLite(Me.UseMasterDatabase)
                ' The create statements run in the order the model returns them and stop at the
                ' first failure.
                For Each SQL As String In CreateSQLite
                    Dim createResult = LocalDatabase.ExecuteLocalSQL(SQL, db.Connection)
                    If createResult.Success = False Then
                        Result.Success = False
                        Result.ErrorContext = createResult.ErrorContext
                        Return Result
                    End If
                Next

                ' Success is still True here, so callers have to read ReplyObject rather than
                ' Success to find out that a rebuild happened.
                Result.ReplyObject = False ' Need to signal the the table was dropped so the schema and any content can be repulled
            End If
        End Using

        Return Result
    End Function

    ''' <summary>
    ''' Shared so any reader over these columns can use it; VATCode is stored as text and parsed
    ''' back, so every row must hold a valid Guid string there, and each of the five columns must be
    ''' present in the reader's result.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKVATCodeModel
        Return New LKVATCodeModel With {
            .VATCode = Guid.Parse(CType(sdr.Item("VATCode"), String)),
            .VATCodeDsc = CType(sdr.Item("VATCodeDsc"), String),
            .VATRate = CType(sdr.Item("VATRate"), Decimal),
            .VATCodeRef = CType(sdr.Item("VATCodeRef"), String),
            .Archive = CType(sdr.Item("Archive"), Boolean)
        }
    End Function

    ''' <summary>
    ''' Returns only the bare select without a where or order clause; VATCodeLookupAsync appends
    ''' both, so the text must stay a plain select that a where clause can follow.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim LocalTable As String = "tblVATCode"
        If Me.UseMasterDatabase Then LocalTable += "Master"
        Return "Select * from " & LocalTable & ""
    End Function

    ''' <summary>
    ''' Upserts each model by VATCode. With RecordInSync True the row is marked as matching the
    ''' server (ModifiedDateTime null, LastSyncDateTime now); with False it is marked as changed
    ''' locally (ModifiedDateTime now) while keeping the model's own LastSyncDateTime. Inserts set
    ''' RecordDeleted to 0, but updates leave it as it was, so a soft-deleted row stays flagged
    ''' after an update.
    ''' </summary>
    Public Async Function UpdateVATCodeListToSyncAsync(RecordInSync As Boolean, VATCodeModels As List(Of VATCodeModel)) As Task(Of ServerReplyContext)
        Dim ReplyObj As ServerReplyContext = New ServerReplyContext
        Dim LocalTable As String = "tblVATCode"
        If Me.UseMasterDatabase Then LocalTable += "Master"

        Using db As New DatabaseConnection
            ' The whole batch shares one transaction, and the commit is only reached after every
            ' model has been written, so a failure part-way keeps the batch from being saved.
            Using trans As SqliteTransaction = db.Connection.BeginTransaction(True)
                ' The three commands are built once per call and reused for each model; their
                ' parameters are cleared and added again per iteration.
                Dim cmdSelectItem As SqliteCommand = New SqliteCommand("Select [VATCode] from " & LocalTable & " where VATCode = @VATCode", db.Connection, trans)
                cmdSelectItem.CommandType = CommandType.Text

                Dim cmdUpdateItem As SqliteCommand = New SqliteCommand("Update " & LocalTable & " Set [VATCode] = @VATCode,[VATCodeDsc] = @VATCodeDsc,[VATRate] = @VATRate,[VATCodeRef] = @VATCodeRef,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VATCode]= @VATCode", db.Connection, trans)
                cmdUpdateItem.CommandType = CommandType.Text

                Dim cmdInsertItem As SqliteCommand = New SqliteCommand("Insert into " & LocalTable & "([VATCode],[VATCodeDsc],[VATRate],[VATCodeRef],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VATCode,@VATCodeDsc,@VATRate,@VATCodeRef,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", db.Connection, trans)
                cmdInsertItem.CommandType = CommandType.Text

                Try
                    For Each Model As VATCodeModel In VATCodeModels
                        Dim recordExists As Boolean = False

                        ' Clearing is needed because AddWithValue appends, and a second @VATCode
                        ' from the previous model would otherwise accumulate on the command.
                        cmdSelectItem.Parameters.Clear()
                        cmdSelectItem.Parameters.AddWithValue("@VATCode", Model.VATCode.ToString())

                        Try
                            ' Any row returned marks the record as existing and sends it down the
                            ' update path; no row means insert.
                            Using sdr As SqliteDataReader = Await cmdSelectItem.ExecuteReaderAsync()
                                While sdr.Read()
                                    recordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            ReplyObj.Success = False
                            ReplyObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelectItem)
                            Return ReplyObj
                        End Try

                        If recordExists = True Then
                            cmdUpdateItem.Parameters.Clear()

                            Try
                                cmdUpdateItem.Parameters.AddWithValue("@VATCode", Model.VATCode.ToString())
                                cmdUpdateItem.Parameters.AddWithValue("@VATCodeDsc", Model.VATCodeDsc)
                                cmdUpdateItem.Parameters.AddWithValue("@VATRate", Model.VATRate)
                                cmdUpdateItem.Parameters.AddWithValue("@VATCodeRef", Model.VATCodeRef)
                                cmdUpdateItem.Parameters.AddWithValue("@Archive", Model.Archive)
                                ' Timestamps are written as text in the pattern yyyy-MM-dd
                                ' HH:mm:ss.fff in local time, a fixed-width form whose text order
                                ' follows time order.
                                If RecordInSync Then
                                    cmdUpdateItem.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdUpdateItem.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmdUpdateItem.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' The model's LastSyncDateTime is written as given, so a model
                                    ' that never synced carries its default DateTime value into
                                    ' the row.
                                    cmdUpdateItem.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                                End If

                                Await cmdUpdateItem.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ReplyObj.Success = False
                                ReplyObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdateItem)
                                Return ReplyObj
                            End Try

                        Else
                            Try
                                cmdInsertItem.Parameters.Clear()
                                cmdInsertItem.Parameters.AddWithValue("@VATCode", Model.VATCode.ToString())
                                cmdInsertItem.Parameters.AddWithValue("@VATCodeDsc", Model.VATCodeDsc)
                                cmdInsertItem.Parameters.AddWithValue("@VATRate", Model.VATRate)
                                cmdInsertItem.Parameters.AddWithValue("@VATCodeRef", Model.VATCodeRef)
                                cmdInsertItem.Parameters.AddWithValue("@Archive", Model.Archive)
                                If RecordInSync Then
                                    cmdInsertItem.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdInsertItem.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmdInsertItem.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    cmdInsertItem.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Model.LastSyncDateTime))
                                End If
                                Await cmdInsertItem.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ReplyObj.Success = False
                                ReplyObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                ReplyObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsertItem)
                                ' Returning before the commit rolls back the rows written
                                ' earlier in this batch, and the reply carries the error.
                                Return ReplyObj
                            End Try

                        End If

                    Next
                Catch ex As Exception
                    ' This outer handler catches failures the per-command handlers do not cover,
                    ' such as enumerating the list, and reports the connection string instead of a
                    ' command dump.
                    ReplyObj.Success = False
                    ReplyObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyObj.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
                    Return ReplyObj
                End Try

                ' Moving this here as it doesn;t make sense for each customer insert/update to have their own transaction.
                ' That would mean that we have many open commited transactions where no delete or update mid-way is possible
                trans.Commit()
            End Using
        End Using

        ' An empty list runs no commands, commits an empty transaction and returns the default
        ' reply.
        Return ReplyObj
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright; False only sets RecordDeleted to 1, keeping the
    ''' row in the table while the lookups, which filter on RecordDeleted = 0, stop returning it.
    ''' </summary>
    Public Async Function DeleteVATCodeToSyncAsync(RecordInSync As Boolean, VATCode As Guid) As Task(Of ServerReplyContext)
        Dim ReplyObj As ServerReplyContext = New ServerReplyContext
        Dim LocalTable As String = "tblVATCode"
        If Me.UseMasterDatabase Then LocalTable += "Master"

        Using db As New DatabaseConnection
            Using trans As SqliteTransaction = db.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmdDeleteItem As SqliteCommand = New SqliteCommand("Delete from " & LocalTable & " where [VATCode] = @VATCode", db.Connection, trans)
                        cmdDeleteItem.CommandType = CommandType.Text
                        Try
                            cmdDeleteItem.Parameters.AddWithValue("@VATCode", VATCode.ToString())
                            Await cmdDeleteItem.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' A failed command is recorded in the reply rather than rethrown, and
                            ' control still reaches the commit below, so the reply is the only
                            ' place the failure shows.
                            ReplyObj.Success = False
                            ReplyObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteItem)
                        End Try
                    End Using

                Else

                    Using cmdUpdateItem As SqliteCommand = New SqliteCommand("Update " & LocalTable & " Set RecordDeleted = 1 where [VATCode] = @VATCode", db.Connection, trans)
                        cmdUpdateItem.CommandType = CommandType.Text
                        Try
                            cmdUpdateItem.Parameters.AddWithValue("@VATCode", VATCode.ToString())
                            Await cmdUpdateItem.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ReplyObj.Success = False
                            ReplyObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdateItem)
                        End Try
                    End Using

                End If

                ' The commit covers the single delete or flag update issued above.
                trans.Commit()
            End Using
        End Using

        Return ReplyObj
    End Function

    ''' <summary>
    ''' Same hard-delete or soft-delete choice as the single-code version, applied to every Guid in
    ''' one statement inside one transaction.
    ''' </summary>
    Public Async Function DeleteVATCodeListToSyncAsync(RecordInSync As Boolean, syncVATCodeGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim ReplyObj As ServerReplyContext = New ServerReplyContext
        Dim LocalTable As String = "tblVATCode"
        If Me.UseMasterDatabase Then LocalTable += "Master"

        ' Builds the IN list by hand; two Guids g1 and g2 give 'g1','g2', each in the Guid's
        ' default hyphenated text form that the upserts also store. An empty list gives "In ()",
        ' which SQLite accepts as matching no rows.
        Dim VATCodesGuidCSV As String = ""
        For Each Guid As Guid In syncVATCodeGuids
            If VATCodesGuidCSV <> "" Then VATCodesGuidCSV += ","
            VATCodesGuidCSV += ("'" & Guid.ToString & "'")
        Next

        Using db As New DatabaseConnection
            Using trans As SqliteTransaction = db.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmdDeleteItem As SqliteCommand = New SqliteCommand("Delete from " & LocalTable & " where [VATCode] In (" & VATCodesGuidCSV & ")", db.Connection, trans)
                        cmdDeleteItem.CommandType = CommandType.Text
                        Try
                            Await cmdDeleteItem.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ReplyObj.Success = False
                            ReplyObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDeleteItem)
                        End Try
                    End Using

                Else

                    Using cmdUpdateItem As SqliteCommand = New SqliteCommand("Update " & LocalTable & " Set RecordDeleted = 1 where [VATCode] In (" & VATCodesGuidCSV & ")", db.Connection, trans)
                        cmdUpdateItem.CommandType = CommandType.Text
                        Try
                            Await cmdUpdateItem.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ReplyObj.Success = False
                            ReplyObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdateItem)
                        End Try
                    End Using

                End If

                trans.Commit()
            End Using
        End Using

        Return ReplyObj
    End Function

#End Region

#Region "VATCode Lookup"


    ''' <summary>
    ''' Predicate is raw SQL text placed in parentheses and joined with AND to the RecordDeleted
    ''' filter, so it must name columns with the active table name. Example with the non-master
    ''' table and Predicate "tblVATCode.Archive = 0": "Select * from tblVATCode where
    ''' (tblVATCode.Archive = 0) and tblVATCode.RecordDeleted = 0 order by tblVATCode.VATCodeDsc".
    ''' </summary>
    Public Async Function VATCodeLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKVATCodeModel))
        Dim ReplyObj As ServerLKModelListReplyContext(Of LKVATCodeModel) = New ServerLKModelListReplyContext(Of LKVATCodeModel)
        Dim LKVATCodeModels As List(Of LKVATCodeModel) = New List(Of LKVATCodeModel)

        Dim LocalTable As String = "tblVATCode"
        If Me.UseMasterDatabase Then LocalTable += "Master"

        Dim SQL As String = ""
        ' The base-class sort text is appended as it stands, so it has to carry its own "order
        ' by"; an empty value falls back to ordering by description.
        Dim ListOrder As String = GetLookupListSortOrder()
        If ListOrder = "" Then ListOrder = "order by " & LocalTable & ".VATCodeDsc"

        SQL = LookupSQL()
        If Predicate = "" Then
            SQL += " where " & LocalTable & ".RecordDeleted = 0 " & ListOrder
        Else
            SQL += " where (" & Predicate & ")" & " and " & LocalTable & ".RecordDeleted = 0 " & ListOrder
        End If

        Using db As New DatabaseConnection
            Using cmd As SqliteCommand = New SqliteCommand(SQL, db.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            LKVATCodeModels.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is only assigned once every row has been read, so a failure
                    ' part-way leaves it unset instead of half filled.
                    ReplyObj.ModelList = LKVATCodeModels
                Catch ex As Exception
                    ReplyObj.Success = False
                    ReplyObj.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyObj.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using

        Return ReplyObj
    End Function

    ''' <summary>
    ''' Reuses the list lookup with a predicate on the table-qualified VATCode, so soft-deleted rows
    ''' are excluded here too; Model is Nothing when no matching row is found.
    ''' </summary>
    Public Async Function VATCodeLookupItemAsync(VATCode As Guid) As Task(Of ServerLKModelReplyContext(Of LKVATCodeModel))
        Dim ReplyObj As ServerLKModelReplyContext(Of LKVATCodeModel) = New ServerLKModelReplyContext(Of LKVATCodeModel)
        Dim LocalTable As String = If(Me.UseMasterDatabase, "tblVATCodeMaster", "tblVATCode")
        ' The Guid is formatted in its default hyphenated text form, the same form the upserts
        ' store, so the string comparison in SQL can match.
        Dim replyResult As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await VATCodeLookupAsync(String.Format((LocalTable & ".VATCode = '{0}'"), VATCode))
        If replyResult.Success Then
            ReplyObj.Model = replyResult.ModelList.FirstOrDefault
        Else
            ReplyObj.SetError(replyResult.ErrorContext, "")
        End If
        Return ReplyObj
    End Function

#End Region

#Region "VATCode Remote API"

    ''' <summary>
    ''' Query values are formatted with String.Format, so IncludeArchive goes as "True" or "False";
    ''' Offset and Take page the server list, by default from 0 with up to 10000 models.
    ''' </summary>
    Public Async Function GetVATCodeModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of VATCodeModel))
        Return Await GetModelListAsync(Of VATCodeModel)("VATCode/GetVATCodeModelList",
                            String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)).ConfigureAwait(False)
    End Function

    Public Async Function GetVATCodeModelAsync(VATCode As Guid) As Task(Of ServerModelReplyContext(Of VATCodeModel))
        Return Await GetModelAsync(Of VATCodeModel)("VATCode",
                            String.Format("VATCode={0}", VATCode)).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Change tracking is reset only after the server accepts the save, so a failed save keeps the
    ''' model marked as changed for a later retry.
    ''' </summary>
    Public Async Function UpdateVATCodeModelAsync(VATCodeModel As VATCodeModel) As Task(Of ServerReplyContext)
        Dim replyObj = Await UpdateModelAsync(Of VATCodeModel)("VATCode", VATCodeModel).ConfigureAwait(False)
        If replyObj.Success Then
            VATCodeModel.AcceptAllChanges()
        End If
        Return replyObj
    End Function

    Public Async Function UpdateVATCodeModelListAsync(VATCodeModels As List(Of VATCodeModel)) As Task(Of ServerReplyContext)
        ' An empty input returns a default reply without calling the server.
        If VATCodeModels.Count > 0 Then
            ' Only added, modified or deleted models are sent and later accepted; unchanged ones
            ' keep their state untouched. If none qualify, an empty list is still sent.
            Dim updateModels = VATCodeModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList()
            Dim replyObj = Await UpdateModelListAsync(Of VATCodeModel)("VATCode", updateModels).ConfigureAwait(False)
            If replyObj.Success Then
                For Each model In updateModels
                    model.AcceptAllChanges()
                Next
            End If
            Return replyObj
        Else
            Return New ServerReplyContext
        End If
    End Function

#End Region

#Region "VATCode Sync"

    Public Async Function GetVATCodeToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer,
                                    CustomerID As Guid, Owner As Guid, SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of Core.ServerLKModelListReplyContext(Of VATCodeModel))

        ' Passes the sync window, paging and ownership filters straight through to the base helper
        ' under the "VATCode" resource.
        Return Await GetToSyncAsync(Of VATCodeModel)("VATCode", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateVATCodeToSyncAsync(RecordInSync As Boolean, VATCodeModel As VATCodeModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a list so it goes through the same existence check, timestamp
        ' rules and one-transaction write as the batch version.
        Return Await UpdateVATCodeListToSyncAsync(RecordInSync, New List(Of VATCodeModel) From {VATCodeModel})
    End Function

#End Region

End Class
