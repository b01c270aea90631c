' Keeps a local SQLite copy of school type rows in step with a remote API, and passes API reads
' and writes through to the base proxy. ValidateLocalTable creates the table that the other local
' methods read and write. The sync methods upsert or delete rows, each call inside one
' transaction. The lookup methods take the SELECT from LookupSQL, filter out soft-deleted rows and
' map each row with ReadLookup. UseMasterDatabase, set by the constructors, chooses between
' tblSchoolType and tblSchoolTypeMaster in every method that names a table, so one body of code
' serves both tables.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Public Class SchoolTypeProxy
    Inherits TortenixBaseProxy

#Region "Constructors"


    ''' <summary>
    ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever values the base
    ''' class gives them.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True in this overload but to False in the overload
    ''' that takes no key, so the overload chosen changes the default.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No APIKey is assigned here, so API calls made through this instance use whatever key the
    ''' base class holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Local Database"

    ''' <summary>
    ''' ReplyObject True means the table was already present at the expected version and nothing
    ''' changed. False means it was dropped and/or created. Success False carries the error context
    ''' of the step that failed.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim rtn As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim lookupTableName = "tblSchoolType"
        If Me.UseMasterDatabase Then lookupTableName = lookupTableName & "Master"
        ' Compared with the version stored for the table. Raising this number makes the next call
        ' drop and rebuild every existing local copy, discarding its rows.
        Dim tableVersion = 1

        Using cn As New DatabaseConnection()
            ' Both the version and the existence checks run before any change, because the
            ' decision below needs both results.
            Dim versionCheck = LocalDatabase.GetLocalObjectVersionNo(lookupTableName, cn.Connection)
            If Not versionCheck.Success Then
                rtn = versionCheck.AsServerObjectReplyContext(False)
                Return rtn
            End If
            Dim tableExistsCheck = LocalDatabase.TableExists(lookupTableName, cn.Connection)
            If Not tableExistsCheck.Success Then
                ' A failed existence check is returned as it is, with its own error context.
                Return tableExistsCheck
            End If

            ' Stored version 0 with the table present leads to a drop and then a create. Version 1
            ' with the table missing skips the drop and only creates. Version 1 with the table
            ' present skips the whole block.
            If versionCheck.ReplyObject <> tableVersion OrElse Not tableExistsCheck.ReplyObject Then
                If tableExistsCheck.ReplyObject Then
                    Dim dropTableResponse = LocalDatabase.ExecuteLocalSQL("Drop table " & lookupTableName, cn.Connection)
                    If Not dropTableResponse.Success Then
                        rtn.Success = False
                        rtn.ErrorContext = dropTableResponse.ErrorContext
                        Return rtn
                    End If
                End If

                ' The model supplies several statements. They run in order, and the first failure
                ' returns at once, so the statements after it are not executed.
                Dim LocalTableSqlList = SchoolTypeModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each itm As String In LocalTableSqlList
                    Dim Result = LocalDatabase.ExecuteLocalSQL(itm, cn.Connection)
                    If Not Result.Success Then
                        rtn.Success = False
                        rtn.ErrorContext = Result.ErrorContext
                        Return rtn
                    End If
                Next

                ' Signals to the caller that the table was rebuilt or created in this call.
                rtn.ReplyObject = False
            End If
        End Using

        Return rtn
    End Function

    ''' <summary>
    ''' Expects a reader positioned on a row that has these column names. SchoolType is stored as
    ''' text and parsed back into a Guid, so a malformed value throws FormatException, and a DBNull
    ''' in any column fails its cast. Those exceptions reach the catch of the calling lookup.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKSchoolTypeModel

        Return New LKSchoolTypeModel With {
   .SchoolType = Guid.Parse(CType(sdr("SchoolType"), String)),
   .SchoolTypeDsc = CType(sdr("SchoolTypeDsc"), String),
   .SchoolYearFrom = CType(sdr("SchoolYearFrom"), Integer),
   .SchoolYearTo = CType(sdr("SchoolYearTo"), Integer),
   .Archive = CType(sdr("Archive"), Boolean)
   }
    End Function

    ''' <summary>
    ''' Returns the statement with no WHERE or ORDER BY clause, so that callers can append their
    ''' own, as SchoolTypeLookupAsync does.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim lookupTableName = "tblSchoolType"
        If Me.UseMasterDatabase Then lookupTableName = lookupTableName & "Master"

        Return "Select * from " & lookupTableName & ""
    End Function

    ''' <summary>
    ''' Upserts each model by its SchoolType key: a SELECT decides between UPDATE and INSERT. Every
    ''' row goes through one transaction that is committed only after the whole list succeeds. Any
    ''' failure returns before Commit, and disposing the uncommitted transaction rolls back the rows
    ''' already written in this batch.
    ''' </summary>
    Public Async Function UpdateSchoolTypeListToSyncAsync(RecordInSync As Boolean, SchoolTypeModels As List(Of SchoolTypeModel)) As Task(Of ServerReplyContext)
        Dim rtn As New ServerReplyContext

        Dim SchoolTypeTableName = "tblSchoolType"
        If Me.UseMasterDatabase Then SchoolTypeTableName = SchoolTypeTableName & "Master"

        Using cn As New DatabaseConnection()
            Using tn = cn.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every model. Their parameters
                ' are cleared on each pass so that values from the previous model never carry
                ' over.
                Dim selectCmd As New SqliteCommand($"Select [SchoolType] from {SchoolTypeTableName} where SchoolType = @SchoolType", cn.Connection, tn)
                selectCmd.CommandType = CommandType.Text

                Dim updateCmd As New SqliteCommand($"Update {SchoolTypeTableName} Set [SchoolType] = @SchoolType,[SchoolTypeDsc] = @SchoolTypeDsc,[SchoolYearFrom] = @SchoolYearFrom,[SchoolYearTo] = @SchoolYearTo,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [SchoolType]= @SchoolType", cn.Connection, tn)
                updateCmd.CommandType = CommandType.Text

                Dim insertCmd As New SqliteCommand($"Insert into {SchoolTypeTableName}([SchoolType],[SchoolTypeDsc],[SchoolYearFrom],[SchoolYearTo],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SchoolType,@SchoolTypeDsc,@SchoolYearFrom,@SchoolYearTo,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", cn.Connection, tn)
                insertCmd.CommandType = CommandType.Text

                Try
                    For Each itm As SchoolTypeModel In SchoolTypeModels
                        ' Reset for each model, so that a match found for an earlier key does not
                        ' turn a later insert into an update.
                        Dim rowExists = False

                        selectCmd.Parameters.Clear()
                        selectCmd.Parameters.AddWithValue("@SchoolType", itm.SchoolType.ToString)

                        Try
                            Dim sdr = Await selectCmd.ExecuteReaderAsync()
                            Using (sdr)
                                ' Draining the reader inside Using closes it before the update or
                                ' insert runs on the same connection. One row or more sets the
                                ' flag.
                                While sdr.Read()
                                    rowExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            rtn.Success = False
                            rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)

                            Return rtn
                        End Try


                        ' The SchoolType parameter appears both in SET and in WHERE, so the key is
                        ' rewritten with the same value it is matched on.
                        If rowExists Then
                            updateCmd.Parameters.Clear()

                            Try
                                updateCmd.Parameters.AddWithValue("@SchoolType", itm.SchoolType.ToString)
                                updateCmd.Parameters.AddWithValue("@SchoolTypeDsc", itm.SchoolTypeDsc)
                                updateCmd.Parameters.AddWithValue("@SchoolYearFrom", itm.SchoolYearFrom)
                                updateCmd.Parameters.AddWithValue("@SchoolYearTo", itm.SchoolYearTo)
                                updateCmd.Parameters.AddWithValue("@Archive", itm.Archive)

                                ' When RecordInSync is set, a null ModifiedDateTime and a
                                ' LastSyncDateTime of now mark the row as matching the server.
                                ' Otherwise ModifiedDateTime is set to now and the model's own
                                ' LastSyncDateTime is kept, which leaves a local change recorded
                                ' after the last sync. Times are local clock text such as
                                ' yyyy-MM-dd HH:mm:ss.fff.
                                If RecordInSync Then
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{itm.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                ' RecordDeleted is not in the SET list, so updating a soft-deleted
                                ' row leaves it hidden from lookups.
                                Await updateCmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                rtn.Success = False
                                rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                                rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)

                                Return rtn
                            End Try

                        Else

                            ' The insert writes a literal 0 for RecordDeleted, so new rows are
                            ' visible to SchoolTypeLookupAsync at once.
                            Try
                                insertCmd.Parameters.Clear()
                                insertCmd.Parameters.AddWithValue("@SchoolType", itm.SchoolType.ToString)
                                insertCmd.Parameters.AddWithValue("@SchoolTypeDsc", itm.SchoolTypeDsc)
                                insertCmd.Parameters.AddWithValue("@SchoolYearFrom", itm.SchoolYearFrom)
                                insertCmd.Parameters.AddWithValue("@SchoolYearTo", itm.SchoolYearTo)
                                insertCmd.Parameters.AddWithValue("@Archive", itm.Archive)

                                ' Uses the same timestamp rule as the update branch, so a row gets
                                ' identical sync columns whether it was inserted or updated.
                                If RecordInSync Then
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{itm.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await insertCmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                rtn.Success = False
                                rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                                rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                                Return rtn
                            End Try

                        End If
                    Next
                Catch ex As Exception
                    ' Reached for exceptions outside the per-command handlers, such as in the loop
                    ' itself. It reports the connection string instead of a command dump.
                    rtn.Success = False
                    rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    rtn.ErrorContext.AdditionalInformation = "Connection String : " & cn.Connection.ConnectionString
                    Return rtn
                End Try

                ' An empty list reaches this point with no writes, so it commits an empty
                ' transaction and returns the untouched reply.
                tn.Commit()
            End Using
        End Using

        Return rtn
    End Function

    ''' <summary>
    ''' RecordInSync removes the row physically. Otherwise the row is only flagged with
    ''' RecordDeleted = 1, which hides it from lookups but keeps it for a later sync. A key that
    ''' matches no row changes nothing and raises no error.
    ''' </summary>
    Public Async Function DeleteSchoolTypeToSyncAsync(RecordInSync As Boolean, SchoolType As Guid) As Task(Of ServerReplyContext)
        Dim rtn As New ServerReplyContext

        Dim SchoolTypeTableName = "tblSchoolType"
        If Me.UseMasterDatabase Then SchoolTypeTableName = SchoolTypeTableName & "Master"

        Using cn As New DatabaseConnection()
            Using tn = cn.Connection.BeginTransaction(True)

                ' On an exception in either branch, the error is stored in rtn and control still
                ' falls through to Commit, so the caller learns of the failure only from
                ' rtn.Success.
                If RecordInSync Then
                    'Delete the record in sync
                    Using deleteCMD As New SqliteCommand("Delete from " & SchoolTypeTableName & " where [SchoolType] = @SchoolType", cn.Connection, tn)
                        deleteCMD.CommandType = CommandType.Text

                        Try
                            deleteCMD.Parameters.AddWithValue("@SchoolType", SchoolType.ToString)
                            Await deleteCMD.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rtn.Success = False
                            rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
                        End Try
                    End Using
                Else
                    'Set the recordDeleted to true
                    Using updateCMD As New SqliteCommand("Update " & SchoolTypeTableName & " Set RecordDeleted = 1 where [SchoolType] = @SchoolType", cn.Connection, tn)
                        updateCMD.CommandType = CommandType.Text

                        Try
                            updateCMD.Parameters.AddWithValue("@SchoolType", SchoolType.ToString)
                            Await updateCMD.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rtn.Success = False
                            rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCMD)
                        End Try
                    End Using
                End If

                tn.Commit()
            End Using
        End Using

        Return rtn
    End Function

    ''' <summary>
    ''' Same hard or soft delete choice as DeleteSchoolTypeToSyncAsync, applied to many keys in one
    ''' statement rather than one command per key.
    ''' </summary>
    Public Async Function DeleteSchoolTypeListToSyncAsync(RecordInSync As Boolean, syncSchoolTypeGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim rtn As New ServerReplyContext

        Dim SchoolTypeTableName = "tblSchoolType"
        If Me.UseMasterDatabase Then SchoolTypeTableName = SchoolTypeTableName & "Master"

        Dim syncSchoolTypeGuidArray = ""

        'Get the Guids for the Sync.
        For Each syncGuid As Guid In syncSchoolTypeGuids
            ' A comma is prefixed to every key after the first. For two keys A and B the text
            ' grows from 'A' to 'A','B', which is then placed inside IN (...).
            If syncSchoolTypeGuidArray <> "" Then
                syncSchoolTypeGuidArray = syncSchoolTypeGuidArray & ","
            End If
            ' Each Guid is quoted in the same string form that the sync methods store, so the IN
            ' list matches the stored text.
            syncSchoolTypeGuidArray = syncSchoolTypeGuidArray & "'" & syncGuid.ToString & "'"
        Next


        Using cn As New DatabaseConnection()
            Using tn = cn.Connection.BeginTransaction(True)

                ' Errors are recorded in rtn without an early return, so Commit below still runs,
                ' as in the single-key method.
                If RecordInSync Then
                    'Delete the record in sync
                    Using deleteCMD As New SqliteCommand("Delete from " & SchoolTypeTableName & " where [SchoolType] In (" & syncSchoolTypeGuidArray & ")", cn.Connection, tn)
                        deleteCMD.CommandType = CommandType.Text

                        Try
                            Await deleteCMD.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rtn.Success = False
                            rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
                        End Try
                    End Using
                Else
                    'Set the recordDeleted to true
                    Using updateCMD As New SqliteCommand("Update " & SchoolTypeTableName & " Set RecordDeleted = 1 where [SchoolType] In (" & syncSchoolTypeGuidArray & ")", cn.Connection, tn)
                        updateCMD.CommandType = CommandType.Text

                        Try
                            Await updateCMD.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rtn.Success = False
                            rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCMD)
                        End Try
                    End Using
                End If

                tn.Commit()
            End Using
        End Using

        Return rtn
    End Function

    ''' <summary>
    ''' Predicate is a raw SQL fragment. It is wrapped in parentheses before the soft-delete filter
    ''' is ANDed on, so a predicate that contains OR cannot bring back deleted rows. For example, "A
    ''' or B" becomes where (A or B) and tblSchoolType.RecordDeleted = 0 followed by the ordering.
    ''' </summary>
    Public Async Function SchoolTypeLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKSchoolTypeModel))
        Dim rtn As New ServerLKModelListReplyContext(Of LKSchoolTypeModel)
        Dim itms As New List(Of LKSchoolTypeModel)

        Dim tablePrefix = "tblSchoolType"
        If Me.UseMasterDatabase Then
            tablePrefix = "tblSchoolTypeMaster"
        End If


        Dim schoolTypeSql As String = ""

        ' The sort text from the base class is appended verbatim, so it must include the order by
        ' keywords itself. An empty value falls back to ordering by description.
        Dim OrderBy As String = Me.GetLookupListSortOrder
        If OrderBy = "" Then
            OrderBy = "order by " & tablePrefix & ".SchoolTypeDsc"
        End If

        ' The column prefix and this statement both follow UseMasterDatabase, so the qualified
        ' names in WHERE and ORDER BY refer to the table being selected.
        schoolTypeSql = Me.LookupSQL

        If Predicate = "" Then
            schoolTypeSql = schoolTypeSql & " where " & tablePrefix & ".RecordDeleted = 0 " & OrderBy
        Else
            schoolTypeSql = schoolTypeSql & " where (" & Predicate & ") and " & tablePrefix & ".RecordDeleted = 0 " & OrderBy
        End If


        Using cn As New DatabaseConnection()
            ' Runs without a transaction, so it reads only committed data.
            Using cmd As New SqliteCommand(schoolTypeSql, cn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Dim sdr = Await cmd.ExecuteReaderAsync()
                    Using (sdr)
                        Do While sdr.Read()
                            itms.Add(ReadLookup(sdr))
                        Loop
                    End Using

                    ' Set only after every row maps without error. If any row fails to map, the
                    ' reply is marked failed and the partly filled list is not attached.
                    rtn.ModelList = itms
                Catch ex As Exception
                    rtn.Success = False
                    rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return rtn
    End Function

    ''' <summary>
    ''' Reuses the list lookup with a key predicate, so a row that is soft-deleted or missing yields
    ''' a Model of Nothing while Success stays set.
    ''' </summary>
    Public Async Function SchoolTypeLookupItemAsync(ByVal SchoolType As Guid) As Task(Of ServerLKModelReplyContext(Of LKSchoolTypeModel))
        Dim rtn As New ServerLKModelReplyContext(Of LKSchoolTypeModel)

        Dim tableName = "tblSchoolType"
        If Me.UseMasterDatabase Then
            tableName = "tblSchoolTypeMaster"
        End If

        ' String.Format renders the Guid in the same default text form that ToString writes during
        ' sync, which is what lets the comparison match.
        Dim lookupResponse = Await SchoolTypeLookupAsync(String.Format(tableName & ".SchoolType = '{0}'", SchoolType))
        If lookupResponse.Success Then
            rtn.Model = lookupResponse.ModelList.FirstOrDefault
        Else
            rtn.SetError(lookupResponse.ErrorContext)
        End If

        Return rtn
    End Function

#End Region

#Region "API Endpoints"

#Region "READ"

    Public Async Function GetSchoolTypeModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of SchoolTypeModel))
        ' Interpolation renders the values as, for example,
        ' IncludeArchive=False&Offset=0&Take=10000 when the defaults are used.
        Dim parameterList As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of SchoolTypeModel)("SchoolType/GetSchoolTypeModelList", parameterList).ConfigureAwait(False)
    End Function

    Public Async Function GetSchoolTypeModelAsync(ByVal SchoolType As Guid) As Task(Of ServerModelReplyContext(Of SchoolTypeModel))
        Dim parameterList As String = $"SchoolType={SchoolType}"
        Return Await GetModelAsync(Of SchoolTypeModel)("SchoolType", parameterList).ConfigureAwait(False)
    End Function

#End Region

#Region "UPDATE"

    Public Async Function UpdateSchoolTypeModelAsync(SchoolTypeModel As SchoolTypeModel) As Task(Of ServerReplyContext)
        ' Changes are accepted only on success, so a model whose update failed keeps its change
        ' tracking and can be sent again.
        Dim rtn = Await UpdateModelAsync(Of SchoolTypeModel)("SchoolType", SchoolTypeModel).ConfigureAwait(False)
        If rtn.Success Then
            SchoolTypeModel.AcceptAllChanges()
        End If
        Return rtn
    End Function

    Public Async Function UpdateSchoolTypeModelListAsync(SchoolTypeModels As List(Of SchoolTypeModel)) As Task(Of ServerReplyContext)

        ' The empty check applies to the input list, not the filtered list, so a non-empty input
        ' with no changes still calls the API with an empty list.
        If SchoolTypeModels.Count > 0 Then
            ' Models are sent if they are added, modified or deleted. Models with no changes are
            ' left out and keep their state.
            Dim modifiedModels = SchoolTypeModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim syncResponse = Await UpdateModelListAsync(Of SchoolTypeModel)("SchoolType", modifiedModels).ConfigureAwait(False)

            If syncResponse.Success Then
                For Each model As SchoolTypeModel In modifiedModels
                    ' Only the models that were sent are accepted. Unchanged models were never in
                    ' the request.
                    model.AcceptAllChanges()
                Next
            End If

            Return syncResponse
        End If

        ' An empty input makes no API call and returns a new default reply.
        Return New ServerReplyContext

    End Function

#End Region

#Region "SYNC"

    Public Async Function GetSchoolTypeToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of SchoolTypeModel))
        ' All arguments pass straight through to the base class's generic sync fetch, with the
        ' SchoolType route name.
        Return Await GetToSyncAsync(Of SchoolTypeModel)("SchoolType", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateSchoolTypeToSyncAsync(RecordInSync As Boolean, SchoolTypeModel As SchoolTypeModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so single and batch updates share the same
        ' upsert and transaction logic.
        Return Await Me.UpdateSchoolTypeListToSyncAsync(RecordInSync, New List(Of SchoolTypeModel)({SchoolTypeModel}))
    End Function

#End Region

#End Region

End Class
