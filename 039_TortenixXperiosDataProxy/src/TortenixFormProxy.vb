' Keeps a local SQLite table of form records in step with a remote service and wraps the service
' calls for the same records. UseMasterDatabase picks the table in every local method:
' tblTortenixFormMaster when set, tblTortenixForm otherwise. ValidateLocalTable rebuilds that
' table when its stored version differs from versionNo or the table is missing. The other local
' methods assume the table exists. The sync methods upsert or delete rows inside one transaction
' per call, and the lookup methods read rows not marked RecordDeleted through LookupSQL and
' ReadLookup. The model-service methods pass endpoint names and query strings to helpers inherited
' from TortenixBaseProxy.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TortenixFormProxy
    Inherits TortenixBaseProxy

#Region "Public Constructors"

    ''' <summary>
    ''' Sets nothing itself, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep
    ''' whatever values TortenixBaseProxy gives them.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True in this overload but to False in the overload
    ''' below, so the two constructors differ when the flag is omitted.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No APIKey is set here, unlike the overload above.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Local Database"

    ''' <summary>
    ''' ReplyObject reports whether the table was already current: True when it existed at
    ''' versionNo, False when it was just dropped and recreated, so callers can tell that local rows
    ''' were discarded. For example, a stored version of 1 with the table present takes the
    ''' drop-and-create path and returns False. With version 2 and the table present nothing runs
    ''' and True is returned.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim SvrRep As New ServerObjectReplyContext(Of Boolean)
        SvrRep.ReplyObject = True
        Dim tableName As String = "tblTortenixForm"
        If UseMasterDatabase Then tableName += "Master"
        ' Raise this whenever TortenixFormModel.GetCreateSQLite changes the schema. Otherwise
        ' existing local tables keep the old layout.
        Dim versionNo = 2
        Using conn As New DatabaseConnection
            ' A failed version read is turned into a Boolean reply with ReplyObject False and
            ' returned before the table is touched.
            Dim tableVersionReply = LocalDatabase.GetLocalObjectVersionNo(tableName, conn.Connection)
            If Not tableVersionReply.Success Then
                SvrRep = tableVersionReply.AsServerObjectReplyContext(Of Boolean)(False)
                Return SvrRep
            End If
            Dim tableExistsReply = LocalDatabase.TableExists(tableName, conn.Connection)
            ' An existence check that fails is handed back unchanged, error context included.
            If Not tableExistsReply.Success Then Return tableExistsReply
            ' Rebuilds on either condition: a version mismatch, or a missing table even if the
            ' version matches.
            If tableVersionReply.ReplyObject <> versionNo OrElse Not tableExistsReply.ReplyObject Then
                If tableExistsReply.ReplyObject Then
                    ' Only drops when the table is present, so a missing table goes straight to
                    ' creation.
                    Dim dropTableSvrRep = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", conn.Connection)
                    If Not dropTableSvrRep.Success Then
                        SvrRep.Success = False
                        SvrRep.ErrorContext = dropTableSvrRep.ErrorContext
                        Return SvrRep
                    End If
                End If

                'Now create the new table
                Dim creatSQLs = TortenixFormModel.GetCreateSQLite(UseMasterDatabase)
                ' Statements run in the order GetCreateSQLite returns them and without a
                ' transaction. A failure partway leaves the earlier statements applied and returns
                ' that statement's error.
                For Each creatSQL In creatSQLs
                    Dim createTableSvrRep = LocalDatabase.ExecuteLocalSQL(creatSQL, conn.Connection)
                    If Not createTableSvrRep.Success Then
                        SvrRep.Success = False
                        SvrRep.ErrorContext = createTableSvrRep.ErrorContext
                        Return SvrRep
                    End If
                Next
                ' Signals that the table is new and holds no rows.
                SvrRep.ReplyObject = False
            End If
        End Using
        Return SvrRep
    End Function

    ''' <summary>
    ''' Maps one row of the LookupSQL select to a lookup model by column name, so the select must
    ''' return these five columns.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTortenixFormModel
        Dim returnModel As New LKTortenixFormModel
        ' Every column must be non-null and TortenixForm must hold Guid text. A NULL or
        ' malformed value throws here and fails the whole lookup.
        returnModel.TortenixForm = Guid.Parse(CType(sdr("TortenixForm"), String))
        returnModel.TortenixFormDsc = CType(sdr("TortenixFormDsc"), String)
        ' SQLite hands back integer columns as 64-bit values. CType narrows them here, and for the
        ' two Boolean columns below any nonzero value becomes True.
        returnModel.TortenixFormType = CType(sdr("TortenixFormType"), Integer)
        returnModel.AllowTeacherToView = CType(sdr("AllowTeacherToView"), Boolean)
        returnModel.Archive = CType(sdr("Archive"), Boolean)
        Return returnModel
    End Function

    ''' <summary>
    ''' Returns the select with no where or order clause. TortenixFormLookupAsync appends both,
    ''' qualifying columns with the same table name.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName As String = "tblTortenixForm"
        If UseMasterDatabase Then tableName += "Master"
        Return "Select * from " & tableName & ""
    End Function

#End Region

#Region "Sync"

    ''' <summary>
    ''' Upserts each model in one transaction: a lookup by key decides between update and insert.
    ''' RecordInSync picks the timestamps. When True, ModifiedDateTime is NULL and LastSyncDateTime
    ''' is now. When False, ModifiedDateTime is now and LastSyncDateTime keeps the model's value, so
    ''' the row reads as changed locally since its last sync.
    ''' </summary>
    Public Async Function UpdateTortenixFormListToSyncAsync(RecordInSync As Boolean, TortenixFormModels As List(Of TortenixFormModel)) As Task(Of ServerReplyContext)
        Dim SvrRep As New ServerReplyContext()
        Dim tableName As String = "tblTortenixForm"
        If UseMasterDatabase Then tableName += "Master"
        Using conn As New DatabaseConnection
            ' Microsoft.Data.Sqlite's deferred flag: locks are taken at the first read or write
            ' rather than when the transaction begins.
            Using transaction = conn.Connection.BeginTransaction(True)
                Try
                    ' The three commands are built once and reused for every model. Their
                    ' parameters are cleared on each pass, so stale values from the previous model
                    ' never carry over.
                    Dim sqlCmdLookUpCurrent As New SqliteCommand("Select [TortenixForm] from " & tableName & " where TortenixForm = @TortenixForm", conn.Connection, transaction)
                    sqlCmdLookUpCurrent.CommandType = System.Data.CommandType.Text

                    Dim SqlCmdUpdate As New SqliteCommand("Update " & tableName & " Set [TortenixForm] = @TortenixForm,[TortenixFormDsc] = @TortenixFormDsc,[TortenixFormType] = @TortenixFormType,[AllowTeacherToView] = @AllowTeacherToView,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TortenixForm]= @TortenixForm", conn.Connection, transaction)
                    SqlCmdUpdate.CommandType = System.Data.CommandType.Text

                    ' New rows start with RecordDeleted 0. The update above does not set
                    ' RecordDeleted, so a soft-deleted row stays deleted when it is updated.
                    Dim sqlCmdInsert As New SqliteCommand("Insert into " & tableName & "([TortenixForm],[TortenixFormDsc],[TortenixFormType],[AllowTeacherToView],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values " & "(@TortenixForm,@TortenixFormDsc,@TortenixFormType,@AllowTeacherToView,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, transaction)
                    sqlCmdInsert.CommandType = System.Data.CommandType.Text

                    For Each tortenixFormModel In TortenixFormModels
                        Dim RecordExists As Boolean = False
                        sqlCmdLookUpCurrent.Parameters.Clear()
                        ' Keys are stored as Guid.ToString text (lowercase, hyphenated). Every
                        ' command that matches on TortenixForm must use the same text form, or the
                        ' comparison misses.
                        sqlCmdLookUpCurrent.Parameters.AddWithValue("@TortenixForm", tortenixFormModel.TortenixForm.ToString)
                        Try
                            ' The loop only checks for existence: any returned row sets
                            ' RecordExists, and no values are read.
                            Using sdr = Await sqlCmdLookUpCurrent.ExecuteReaderAsync()
                                While sdr.Read
                                    RecordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            SvrRep.Success = False
                            SvrRep.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            SvrRep.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmdLookUpCurrent)
                            Return SvrRep
                        End Try
                        If RecordExists Then
                            SqlCmdUpdate.Parameters.Clear()
                            Try
                                SqlCmdUpdate.Parameters.AddWithValue("@TortenixForm", tortenixFormModel.TortenixForm.ToString)
                                SqlCmdUpdate.Parameters.AddWithValue("@TortenixFormDsc", tortenixFormModel.TortenixFormDsc)
                                SqlCmdUpdate.Parameters.AddWithValue("@TortenixFormType", tortenixFormModel.TortenixFormType)
                                SqlCmdUpdate.Parameters.AddWithValue("@AllowTeacherToView", tortenixFormModel.AllowTeacherToView)
                                SqlCmdUpdate.Parameters.AddWithValue("@Archive", tortenixFormModel.Archive)
                                If RecordInSync Then
                                    SqlCmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are written as local-time text in yyyy-MM-dd
                                    ' HH:mm:ss.fff form, so they sort as strings in time order.
                                    SqlCmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    SqlCmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    ' Keeps the sync time the model arrived with rather than
                                    ' stamping a new one.
                                    SqlCmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{tortenixFormModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await SqlCmdUpdate.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                SvrRep.Success = False
                                SvrRep.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                SvrRep.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCmdUpdate)
                                Return SvrRep
                            End Try

                        Else
                            Try
                                sqlCmdInsert.Parameters.Clear()
                                sqlCmdInsert.Parameters.AddWithValue("@TortenixForm", tortenixFormModel.TortenixForm.ToString)
                                sqlCmdInsert.Parameters.AddWithValue("@TortenixFormDsc", tortenixFormModel.TortenixFormDsc)
                                sqlCmdInsert.Parameters.AddWithValue("@TortenixFormType", tortenixFormModel.TortenixFormType)
                                sqlCmdInsert.Parameters.AddWithValue("@AllowTeacherToView", tortenixFormModel.AllowTeacherToView)
                                sqlCmdInsert.Parameters.AddWithValue("@Archive", tortenixFormModel.Archive)
                                If RecordInSync Then
                                    sqlCmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlCmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    sqlCmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    sqlCmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{tortenixFormModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await sqlCmdInsert.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                SvrRep.Success = False
                                SvrRep.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                SvrRep.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmdInsert)
                                Return SvrRep
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    SvrRep.Success = False
                    SvrRep.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    SvrRep.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                    Return SvrRep
                End Try
                ' Lookup, update and insert failures and the outer catch return before this
                ' line, so disposing the transaction uncommitted discards every row from this
                ' call.
                transaction.Commit()
            End Using
        End Using
        Return SvrRep
    End Function


    ''' <summary>
    ''' When RecordInSync is True the row is removed outright. Otherwise it is kept with
    ''' RecordDeleted = 1, which hides it from TortenixFormLookupAsync. Both paths key on the same
    ''' Guid text as the upsert.
    ''' </summary>
    Public Async Function DeleteTortenixFormToSyncAsync(RecordInSync As Boolean, TortenixForm As Guid) As Task(Of ServerReplyContext)
        Dim SvrRep As New ServerReplyContext()
        Dim tableName As String = "tblTortenixForm"
        If UseMasterDatabase Then tableName += "Master"
        Using conn As New DatabaseConnection
            Using transaction = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using sqlCmdDelete As New SqliteCommand("Delete from " & tableName & " where [TortenixForm] = @TortenixForm", conn.Connection, transaction)
                        sqlCmdDelete.CommandType = Data.CommandType.Text
                        Try
                            sqlCmdDelete.Parameters.AddWithValue("@TortenixForm", TortenixForm.ToString)
                            Await sqlCmdDelete.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            SvrRep.Success = False
                            SvrRep.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            ' The error is recorded but execution continues, so the transaction
                            ' below still commits and the reply returns with Success False.
                            SvrRep.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmdDelete)
                        End Try
                    End Using
                Else
                    Using sqlCmdDeleted As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [TortenixForm] = @TortenixForm", conn.Connection, transaction)
                        sqlCmdDeleted.CommandType = Data.CommandType.Text
                        Try
                            sqlCmdDeleted.Parameters.AddWithValue("@TortenixForm", TortenixForm.ToString)
                            Await sqlCmdDeleted.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            SvrRep.Success = False
                            SvrRep.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            SvrRep.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmdDeleted)
                        End Try
                    End Using
                End If
                ' Reached on success and after a caught failure alike.
                transaction.Commit()
            End Using
        End Using
        Return SvrRep
    End Function

    ''' <summary>
    ''' Same two delete modes as DeleteTortenixFormToSyncAsync, applied to many keys with a single
    ''' IN statement.
    ''' </summary>
    Public Async Function DeleteTortenixFormListToSyncAsync(RecordInSync As Boolean, syncTortenixFormGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim SvrRep As New ServerReplyContext()
        Dim tableName As String = "tblTortenixForm"
        If UseMasterDatabase Then tableName += "Master"
        Dim uuids As String = ""
        ' Guid text holds only hex digits and hyphens, so each value quoted this way is a valid
        ' SQLite string literal. For two keys the list reads 'a…','b…', and with an empty list
        ' SQLite evaluates IN () as false and no row changes.
        For Each srd In syncTortenixFormGuids
            If uuids <> "" Then uuids += ","
            uuids += "'" & srd.ToString & "'"
        Next
        Using conn As New DatabaseConnection
            Using transaction = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using sqlCmdDelete As New SqliteCommand("Delete from " & tableName & " where [TortenixForm] In (" & uuids & ")", conn.Connection, transaction)
                        sqlCmdDelete.CommandType = Data.CommandType.Text
                        Try
                            Await sqlCmdDelete.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            SvrRep.Success = False
                            SvrRep.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            SvrRep.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmdDelete)
                        End Try
                    End Using
                Else
                    Using sqlCmdDeleted As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [TortenixForm] In (" & uuids & ")", conn.Connection, transaction)
                        sqlCmdDeleted.CommandType = Data.CommandType.Text
                        Try
                            Await sqlCmdDeleted.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            SvrRep.Success = False
                            SvrRep.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            SvrRep.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmdDeleted)
                        End Try
                    End Using
                End If
                transaction.Commit()
            End Using
        End Using
        Return SvrRep
    End Function

#End Region
#Region "Model Services"

#Region "Lookups"
    ''' <summary>
    ''' Builds LookupSQL plus a where clause and an order clause. Predicate is a raw SQL fragment
    ''' that must qualify its columns with the table name. Soft-deleted rows are always excluded.
    ''' </summary>
    Public Async Function TortenixFormLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTortenixFormModel))
        Dim sqlText As String
        Dim SvrRep As New ServerLKModelListReplyContext(Of LKTortenixFormModel)
        Dim LKModelList As New List(Of LKTortenixFormModel)
        Dim tableName As String = "tblTortenixForm"
        If UseMasterDatabase Then tableName += "Master"
        sqlText = ""
        ' A sort order from GetLookupListSortOrder replaces the default ordering by description.
        Dim lookoutSortOrder = GetLookupListSortOrder()
        If lookoutSortOrder = "" Then lookoutSortOrder = "order by " & tableName & ".TortenixFormDsc"
        sqlText = LookupSQL()
        If Predicate = "" Then
            sqlText += " where " & tableName & ".RecordDeleted = 0 " & lookoutSortOrder
        Else
            ' The parentheses keep an OR inside Predicate from escaping the RecordDeleted filter.
            ' For example, a predicate "A or B" becomes "(A or B) and …RecordDeleted = 0" rather
            ' than letting B match deleted rows.
            sqlText += " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & lookoutSortOrder
        End If

        Using conn As New DatabaseConnection
            Using cmd As New SqliteCommand(sqlText, conn.Connection)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            ' Each row goes through ReadLookup, so one row with a NULL column or a
                            ' malformed Guid sends the whole call to the catch below.
                            LKModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    SvrRep.ModelList = LKModelList
                    Return SvrRep
                Catch ex As Exception
                    SvrRep.Success = False
                    SvrRep.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    SvrRep.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return SvrRep
                End Try
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reuses the list lookup with a key predicate. The prefix is the same table name LookupSQL
    ''' selects from, so the qualified column resolves.
    ''' </summary>
    Public Async Function TortenixFormLookupItemAsync(TortenixForm As Guid) As Task(Of ServerLKModelReplyContext(Of LKTortenixFormModel))
        Dim SvrRep As New ServerLKModelReplyContext(Of LKTortenixFormModel)
        Dim table = If(UseMasterDatabase, "tblTortenixFormMaster", "tblTortenixForm")
        Dim getResult = Await TortenixFormLookupAsync(String.Format(table & ".TortenixForm = '{0}'", TortenixForm))
        If getResult.Success Then
            ' Model is Nothing when the key has no row or its row is soft-deleted, while the reply
            ' still counts as successful.
            SvrRep.Model = getResult.ModelList.FirstOrDefault
        Else
            ' Copies the lookup's error context onto the single-item reply.
            SvrRep.SetError(getResult.ErrorContext, "")
        End If
        Return SvrRep
    End Function
#End Region

#Region "Get Single and Lists"

    ''' <summary>
    ''' Paging and the archive flag travel as query-string values to the model-list endpoint. Take
    ''' defaults to 10000 rows.
    ''' </summary>
    Public Async Function GetTortenixFormModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TortenixFormModel))
        Dim parameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of TortenixFormModel)("TortenixForm/GetTortenixFormModelList", parameters).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The dependants mask is passed through to the service as given.
    ''' </summary>
    Public Async Function GetTortenixFormModelAsync(TortenixForm As Guid, TortenixFormDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of TortenixFormModel))
        Dim parameters = $"TortenixForm={TortenixForm}&TortenixFormDependantsMask={TortenixFormDependantsMask}"
        Return Await GetModelAsync(Of TortenixFormModel)("TortenixForm", parameters).ConfigureAwait(False)
    End Function
#End Region

#Region "Update"
    ''' <summary>
    ''' Change tracking is cleared only after a successful update, so a failed call leaves the model
    ''' marked as changed and a later call sends it again.
    ''' </summary>
    Public Async Function UpdateTortenixFormModelAsync(TortenixFormModel As TortenixFormModel) As Task(Of ServerReplyContext)
        Dim results = Await UpdateModelAsync(Of TortenixFormModel)("TortenixForm", TortenixFormModel).ConfigureAwait(False)
        If results.Success Then TortenixFormModel.AcceptAllChanges()
        Return results
    End Function

    Public Async Function UpdateTortenixFormModelListAsync(TortenixFormModels As List(Of TortenixFormModel)) As Task(Of ServerReplyContext)
        If TortenixFormModels.Count > 0 Then
            ' Sends only added, modified or deleted models. A non-empty list with no changes still
            ' calls the service, with an empty list.
            Dim changedModels = TortenixFormModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim results = Await UpdateModelListAsync(Of TortenixFormModel)("TortenixForm", changedModels).ConfigureAwait(False)
            If results.Success Then
                For Each mdl In changedModels
                    mdl.AcceptAllChanges()
                Next
            End If
            Return results
        End If
        ' An empty input makes no service call and returns a fresh reply object.
        Return New ServerReplyContext
    End Function
#End Region


#End Region

#Region "Incremental Sync"
    ''' <summary>
    ''' Delegates the paged incremental fetch to the base class under the TortenixForm endpoint
    ''' name.
    ''' </summary>
    Public Async Function GetTortenixFormToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TortenixFormModel))
        Return Await GetToSyncAsync(Of TortenixFormModel)("TortenixForm", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a list, so it goes through the same lookup, update-or-insert and
    ''' transaction path as a batch.
    ''' </summary>
    Public Async Function UpdateTortenixFormToSyncAsync(RecordInSync As Boolean, TortenixFormModel As TortenixFormModel) As Task(Of ServerReplyContext)
        Return Await UpdateTortenixFormListToSyncAsync(RecordInSync, New List(Of TortenixFormModel) From {TortenixFormModel})
    End Function


#End Region

End Class
