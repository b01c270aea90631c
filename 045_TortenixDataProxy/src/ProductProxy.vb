' Keeps a local SQLite copy of product records and calls the remote Product API.
' ValidateLocalTable makes sure tblProduct, or tblProductMaster when the master database is
' chosen, exists at schema version 4 and records that version in tblSyncTables. Every sync and
' lookup method calls it before touching the table. Sync methods insert, update, hard-delete or
' soft-delete rows depending on whether the change already matches the server. Lookup methods read
' rows not flagged RecordDeleted into LKProductModel objects through ReadLookup, and API methods
' hand query strings to the base class's Get, Update and GetObject helpers.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Text

Public Class ProductProxy
    Inherits TortenixBaseProxy
#Region "Constuctors"
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' VB inserts an implicit parameterless MyBase.New() call here, so base initialisation still
    ''' runs before APIKey is set.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub
#End Region

#Region "Sync Functions"
    ''' <summary>
    ''' Returns ReplyObject True when the local table was already at the expected version, and False
    ''' when it had to be created or rebuilt. The sync caller passes that flag on to GetToSyncAsync.
    ''' A name that was checked earlier is skipped through ValidatedObjectList, so the version
    ''' lookup, table check and DDL run only once per name while that list keeps it.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim result As New ServerObjectReplyContext(Of Boolean)
        result.ReplyObject = True
        Dim objName As String = "tblProduct"
        ' The schema version this code expects. Raising it makes the next check drop and recreate
        ' the table, which discards its local rows, and write the new number into tblSyncTables.
        Const objVersion As Integer = 4
        ' Master and non-master data live in separate tables, so each name is validated and
        ' versioned on its own.
        If UseMasterDatabase Then objName &= "Master"
        If Not LocalDatabase.ValidatedObjectList.Contains(objName) Then
            Dim ovNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(objName)
            If Not ovNo.Success Then
                ' The version lookup failed, so its error is carried over into a Boolean reply
                ' with ReplyObject False, and no DDL is attempted.
                result = ovNo.asServerObjectReplyContext(Of Boolean)(False)
                Return result
            End If
            Dim otExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(objName)
            If Not otExists.Success Then
                ' The TableExists reply is returned as is, so the caller gets its error and
                ' whatever ReplyObject it held.
                Return otExists
            End If
            ' Both conditions must hold: a matching version with no table, or a table with a stale
            ' version, still falls through to the rebuild.
            If ovNo.ReplyObject = objVersion AndAlso otExists.ReplyObject = True Then
                'OK we have the correct version, do nothing.
            Else
                ' The existing table is dropped only when it is actually present, so a first run
                ' goes straight to CREATE TABLE.
                If otExists.ReplyObject Then
                    Dim dropTabResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {objName}")
                    If Not dropTabResult.Success Then
                        result.Success = False
                        result.ErrorContext = dropTabResult.ErrorContext
                        Return result
                    End If
                End If
                ' ProductID is stored as text and is the primary key, which is why every query
                ' below binds ProductID.ToString and ReadLookup parses it back with Guid.Parse.
                Dim createSQL As New StringBuilder
                createSQL.AppendLine("CREATE TABLE " & objName & "(")
                createSQL.AppendLine("  [ProductID] [text]  Not NULL Primary Key, ")
                createSQL.AppendLine("  [ProductName] [nvarchar]  Not NULL, ")
                createSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                createSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                createSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                createSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim createTabResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(createSQL.ToString)
                If Not createTabResult.Success Then
                    result.Success = False
                    result.ErrorContext = createTabResult.ErrorContext
                    Return result
                End If
                ' A version number of -1 means tblSyncTables has no row for this table yet, so one
                ' is inserted. Any other value means the row exists and only VersionNo is updated.
                ' For example, a stored 3 becomes 4.
                If ovNo.ReplyObject = -1 Then
                    'insert
                    createTabResult = LocalDatabase.ExecuteLocalSQL($"Insert into tblSyncTables values ('{objName}',{objVersion})")
                    If Not createTabResult.Success Then
                        result.Success = False
                        result.ErrorContext = createTabResult.ErrorContext
                        Return result
                    End If
                Else
                    'update
                    createTabResult = LocalDatabase.ExecuteLocalSQL($"Update tblSyncTables Set VersionNo={objVersion} where TableName = '{objName}'")
                    If Not createTabResult.Success Then
                        result.Success = False
                        result.ErrorContext = createTabResult.ErrorContext
                        Return result
                    End If
                End If
                ' False tells callers that the table has just been built empty.
                result.ReplyObject = False
            End If
            ' The name is cached only after every step succeeded, so a failed validation is
            ' retried on the next call.
            LocalDatabase.ValidatedObjectList.Add(objName)
        End If
        Return result
    End Function
#End Region

#Region "Shared Methods"
    ''' <summary>
    ''' Maps one reader row to a lookup model using only ProductID, ProductName and Archive. The
    ''' ProductID text must parse as a GUID, or Guid.Parse throws, and the exception reaches the
    ''' caller's catch block.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKProductModel
        Dim model As New LKProductModel With {
         .ProductID = Guid.Parse(CStr(sdr("ProductID"))),
         .ProductName = CStr(sdr("ProductName")),
         .Archive = CBool(sdr("Archive"))
        }
        Return model
    End Function
    ''' <summary>
    ''' Returns only the SELECT prefix without any filter. Both lookup methods append their own
    ''' where clause that includes the RecordDeleted test.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim objName As String = "tblProduct"
        If UseMasterDatabase Then objName &= "Master"
        Return $"Select * from {objName}"
    End Function
#End Region

#Region "API Calls"
    Public Async Function GetProductListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProductModel))
        ' Booleans interpolate as True or False, so IncludeArchive True with Offset 0 and Take 50
        ' produces "IncludeArchive=True&Offset=0&Take=50".
        Dim parms As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of ProductModel)("Product/GetProductListAsync", parms, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetProductAsync(ByVal ProductID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ProductModel))
        ' A Guid interpolates in its default hyphenated 36-character form, matching how ProductID
        ' is written elsewhere in this class.
        Dim parms As String = $"ProductID={ProductID}"
        Return Await GetAsync(Of ProductModel)("Product", parms, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function UpdateProductAsync(ByVal ProductModel As ProductModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd As ServerReplyContext = Await UpdateAsync(Of ProductModel)("Product", ProductModel, UseMaster).ConfigureAwait(False)
        ' Pending changes are accepted only after the server reports success, so a failed update
        ' leaves the model's change state intact for a retry.
        If cmd.Success Then
            ProductModel.AcceptAllChanges()
        End If
        Return cmd
    End Function
#End Region
#Region "Sync Calls"
    ''' <summary>
    ''' Validation runs first so that the local table exists before any synced rows arrive. Its
    ''' Boolean result tells GetToSyncAsync whether the table was just rebuilt.
    ''' </summary>
    Public Async Function GetProductToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncProductModel))
        Dim result As ServerLKModelListReplyContext(Of syncProductModel)
        Dim Validated As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Validated.Success Then
            result = Await GetToSyncAsync(Of syncProductModel)("Product", Validated.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            result = New ServerLKModelListReplyContext(Of syncProductModel)
            ' On a validation failure the reply keeps its new, empty model list and takes the
            ' validation error.
            result.SetError(Validated.ErrorContext, "")
        End If
        Return result
    End Function
    Public Async Function UpdateProductToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncProductModel As syncProductModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-element list so that both entry points share the same
        ' upsert path and error handling.
        Return Await UpdateProductListToSyncAsync(RecordInSync, New List(Of syncProductModel) From {syncProductModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model into the local table. A select by ProductID decides between UPDATE and
    ''' INSERT, and the three commands are built once and reused with their parameters cleared per
    ''' item. Nothing wraps the loop in a transaction, so rows written before a failure stay
    ''' written.
    ''' </summary>
    Public Async Function UpdateProductListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncProductModels As List(Of syncProductModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmdResult As ServerReplyContext
        Dim Validated As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Validated.Success Then
            Dim objName As String = "tblProduct"
            If UseMasterDatabase Then objName &= "Master"
            Dim cmdSelect As New SqliteCommand($"Select [ProductID] from {objName} where ProductID = @ProductID", LocalDatabase.LocalDatabaseConnection)
            cmdSelect.CommandType = CommandType.Text
            Dim cmdUpdate As New SqliteCommand($"Update {objName} Set [ProductID] = @ProductID,[ProductName] = @ProductName,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ProductID]= @ProductID", LocalDatabase.LocalDatabaseConnection)
            cmdUpdate.CommandType = CommandType.Text
            ' New rows always start with RecordDeleted = 0, because the NOT NULL column has no
            ' default in the CREATE TABLE above.
            Dim cmdInsert As New SqliteCommand($"Insert into {objName}([ProductID],[ProductName],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ProductID,@ProductName,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
            cmdInsert.CommandType = CommandType.Text
            cmdResult = New ServerReplyContext
            Try
                For Each syncProductModel In syncProductModels
                    Dim Found As Boolean = False
                    ' When the database is new there are no rows to find, so the select is skipped
                    ' and every model is inserted.
                    If LocalDatabase.IsNewDatabase Then
                        Found = False
                    Else
                        cmdSelect.Parameters.Clear()
                        cmdSelect.Parameters.AddWithValue("@ProductID", syncProductModel.ProductID.ToString)

                        Try
                            Using sdr As SqliteDataReader = Await cmdSelect.ExecuteReaderAsync
                                ' Any returned row marks the product as present. Because ProductID
                                ' is the primary key, at most one row can come back.
                                While sdr.Read
                                    Found = True
                                End While
                            End Using
                        Catch ex As Exception
                            cmdResult.Success = False
                            cmdResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            cmdResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdSelect)
                            ' A failed lookup stops the whole batch at once; the Finally block
                            ' below still disposes all three commands.
                            Return cmdResult
                        End Try
                    End If
                    If Found Then
                        'Update
                        cmdUpdate.Parameters.Clear()
                        Try
                            cmdUpdate.Parameters.AddWithValue("@ProductID", syncProductModel.ProductID.ToString)
                            cmdUpdate.Parameters.AddWithValue("@ProductName", syncProductModel.ProductName)
                            cmdUpdate.Parameters.AddWithValue("@Archive", syncProductModel.Archive)
                            ' When RecordInSync is True, the row matches the server:
                            ' ModifiedDateTime is cleared and LastSyncDateTime is stamped with the
                            ' local time to the minute. Otherwise the row counts as a local edit:
                            ' ModifiedDateTime gets the current time and LastSyncDateTime keeps
                            ' the model's value, in the same yyyy-MM-dd HH:mm text form.
                            If RecordInSync Then
                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            Else
                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{syncProductModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                            End If
                            ' The UPDATE statement does not set RecordDeleted, so an existing row
                            ' keeps whatever deleted flag it already had.
                            Await cmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            cmdResult.Success = False
                            cmdResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            cmdResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                            Return cmdResult
                        End Try
                    Else
                        'Insert
                        Try
                            cmdInsert.Parameters.Clear()
                            cmdInsert.Parameters.AddWithValue("@ProductID", syncProductModel.ProductID.ToString)
                            cmdInsert.Parameters.AddWithValue("@ProductName", syncProductModel.ProductName)
                            cmdInsert.Parameters.AddWithValue("@Archive", syncProductModel.Archive)


                            If RecordInSync Then
                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                            Else
                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{syncProductModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                            End If
                            Await cmdInsert.ExecuteNonQueryAsync
                        Catch ex As Exception
                            cmdResult.Success = False
                            cmdResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            cmdResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdInsert)
                            ' An insert failure leaves the loop, and the method returns with the
                            ' error set. Models processed before this one stay written.
                            Exit For
                        End Try
                    End If
                Next
            Catch ex As Exception
                cmdResult.Success = False
                cmdResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                ' Errors outside the per-command handlers are reported with the connection string,
                ' because no single command applies to them.
                cmdResult.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                ' Disposal runs on every exit path, including the early Return statements inside
                ' the loop.
                cmdSelect.Dispose()
                cmdUpdate.Dispose()
                cmdInsert.Dispose()
            End Try
        Else
            cmdResult = Validated.ToServerReplyContext
        End If
        Return cmdResult
    End Function
    Public Async Function DeleteProductToSyncAsync(ByVal RecordInSync As Boolean, ByVal ProductID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmdResult As ServerReplyContext
        Dim Validated As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Validated.Success Then
            Dim objName As String = "tblProduct"
            If UseMasterDatabase Then objName &= "Master"
            cmdResult = New ServerReplyContext
            ' RecordInSync True removes the row outright. False only sets RecordDeleted = 1, which
            ' hides the row from both lookup methods while keeping it in the table.
            If RecordInSync Then
                Using cmd As New SqliteCommand($"Delete from {objName} where [ProductID] = @ProductID", LocalDatabase.LocalDatabaseConnection)
                    cmd.CommandType = CommandType.Text
                    Try
                        cmd.Parameters.AddWithValue("@ProductID", ProductID.ToString)
                        Await cmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        cmdResult.Success = False
                        cmdResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        ' Errors are captured in the reply, not rethrown, so the caller must check
                        ' Success.
                        cmdResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    End Try
                End Using
            Else
                Using cmd As New SqliteCommand($"Update {objName} Set RecordDeleted = 1 where [ProductID] = @ProductID", LocalDatabase.LocalDatabaseConnection)
                    cmd.CommandType = CommandType.Text
                    Try
                        cmd.Parameters.AddWithValue("@ProductID", ProductID.ToString)
                        Await cmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        cmdResult.Success = False
                        cmdResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        cmdResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    End Try
                End Using
            End If
        Else
            cmdResult = Validated.ToServerReplyContext
        End If
        Return cmdResult
    End Function
    ''' <summary>
    ''' Applies the same hard-delete or soft-delete choice as DeleteProductToSyncAsync, but for many
    ''' IDs in a single statement.
    ''' </summary>
    Public Async Function DeleteProductListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncProductIDGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmdResult As ServerReplyContext
        Dim Validated As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Validated.Success Then

            Dim objName As String = "tblProduct"
            If UseMasterDatabase Then objName &= "Master"
            Dim parms As String = ""
            ' Builds a quoted, comma-separated list for the IN clause. For example, two GUIDs a
            ' and b give 'a','b'.
            For Each syncProductIDGuid In syncProductIDGuids
                If parms <> "" Then parms &= ","
                parms &= "'" & syncProductIDGuid.ToString & "'"
            Next
            cmdResult = New ServerReplyContext
            ' A single statement covers the whole list, so it either runs once for all IDs or
            ' fails once with one error.
            If RecordInSync Then
                Using cmd As New SqliteCommand($"Delete from {objName} where [ProductID] In ({parms})", LocalDatabase.LocalDatabaseConnection)
                    cmd.CommandType = CommandType.Text
                    Try
                        Await cmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        cmdResult.Success = False
                        cmdResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        cmdResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    End Try
                End Using
            Else
                Using cmd As New SqliteCommand($"Update {objName} Set RecordDeleted = 1 where [ProductID] In ({parms})", LocalDatabase.LocalDatabaseConnection)
                    cmd.CommandType = CommandType.Text
                    Try
                        Await cmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        cmdResult.Success = False
                        cmdResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        cmdResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    End Try
                End Using
            End If
        Else
            cmdResult = Validated.ToServerReplyContext
        End If
        Return cmdResult
    End Function
#End Region

#Region "Lookup"
    ''' <summary>
    ''' Returns every local product not flagged RecordDeleted, optionally narrowed by a
    ''' caller-supplied SQL condition. Rows are ordered by the configured sort order, or by
    ''' ProductName when none is set.
    ''' </summary>
    Public Async Function ProductLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKProductModel))
        Dim result As New ServerLKModelListReplyContext(Of LKProductModel)
        Dim Validated As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim objName As String = "tblProduct"
        If UseMasterDatabase Then objName &= "Master"
        If Validated.Success Then
            Dim wc As String = ""
            ' An empty sort setting falls back to ordering by ProductName on the table in use.
            Dim OrderBy As String = GetLookupListSortOrder()
            If OrderBy = "" Then OrderBy = $"order by {objName}.ProductName"
            wc = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                wc &= $" where {objName}.RecordDeleted = 0 {OrderBy}"
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot escape
                ' the RecordDeleted filter. For example, "Archive = 0" gives "Select * from
                ' tblProduct where (Archive = 0) and tblProduct.RecordDeleted = 0 order by
                ' tblProduct.ProductName".
                wc &= $" where ({Predicate}) and {objName}.RecordDeleted = 0 {OrderBy}"
            End If
            Using cmd As New SqliteCommand(wc, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            result.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' Returning inside the Using blocks still disposes the reader and the command.
                    Return result
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return result
                End Try
            End Using
        Else
            ' The validation error is copied over, so the model list stays empty.
            result.Success = False
            result.ErrorContext = Validated.ErrorContext
        End If
        Return result
    End Function
    ''' <summary>
    ''' Reads one non-deleted product by ID. If no row matches, or the row is soft-deleted, Model is
    ''' left unset while Success is not changed, so callers must check Model as well as Success.
    ''' </summary>
    Public Async Function ProductLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKProductModel))
        Dim Validated As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Validated.Success Then
            Dim objName As String = "tblProduct"
            If UseMasterDatabase Then objName &= "Master"
            Dim result As New ServerLKModelReplyContext(Of LKProductModel)
            Using cmd As New SqliteCommand($"{LookupSQL(UseMasterDatabase)} where ProductID = '{ID.ToString}' and {objName}.RecordDeleted=0 ", LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        ' The loop keeps the last row read. Because ProductID is the primary key,
                        ' it reads at most one row.
                        While sdr.Read
                            result.Model = ReadLookup(sdr)
                        End While
                    End Using
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
            Return result
        Else
            Return New ServerLKModelReplyContext(Of LKProductModel) With {.Success = False, .ErrorContext = Validated.ErrorContext}
        End If
    End Function
#End Region

#Region "Files"
    Public Async Function GetManifestAsync(ByVal DistributionType As DataEnums.DistributionTypeEnum) As Task(Of ServerObjectReplyContext(Of String))
        ' The query string begins with "&" and the enum value interpolates as its member name.
        Dim parms As String = $"&DistributionType={DistributionType}"
        ' Passes True in the position the other API calls use for UseMaster, so this call always
        ' takes that path.
        Return Await GetObjectAsync(Of String)("Product/GetManifestAsync", parms, True).ConfigureAwait(False)
    End Function
    Public Async Function GetTortenixManifestAsync(ByVal DistributionType As DataEnums.DistributionTypeEnum) As Task(Of ServerObjectReplyContext(Of String))
        ' Built the same way as GetManifestAsync, but it calls a different server action.
        Dim parms As String = $"&DistributionType={DistributionType}"
        Return Await GetObjectAsync(Of String)("Product/GetTortenixManifestAsync", parms, True).ConfigureAwait(False)
    End Function
#End Region

End Class
