' Reads School rows that need syncing from the local SQLite store and writes School changes from
' the server or the client back into it. Both public paths first call ValidateLocalTable and
' return its error instead of touching the table when it fails. The read path hands the "School"
' key and the validation result to the shared GetToSyncAsync. The write path upserts each model on
' the shared LocalDatabase connection: it probes for the SchoolID, then runs an UPDATE or an
' INSERT. RecordInSync decides which timestamp columns record the change, and errors come back in
' reply contexts rather than as exceptions.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class SchoolProxy
    Inherits TortenixBaseProxy

#Region "School"

    ''' <summary>
    ''' When validation succeeds, its Boolean ReplyObject is passed on with the paging values Offset
    ''' and Take. When it fails, an empty list reply carrying the validation error is returned, with
    ''' an empty second argument to SetError.
    ''' </summary>
    Public Async Function GetSchoolToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncSchoolModel))
        Dim IsValid As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If IsValid.Success Then
            Return Await GetToSyncAsync(Of syncSchoolModel)("School", IsValid.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim _ServerLKModelListReplyContext As New ServerLKModelListReplyContext(Of syncSchoolModel)
            _ServerLKModelListReplyContext.SetError(IsValid.ErrorContext, "")
            Return _ServerLKModelListReplyContext
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list, so a single write behaves exactly like the list
    ''' version, including its error handling and timestamps.
    ''' </summary>
    Public Async Function UpdateSchoolToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncSchoolModel As syncSchoolModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateSchoolListToSyncAsync(RecordInSync, New List(Of syncSchoolModel) From {syncSchoolModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model in list order and stops at the first failure. Each command runs on its
    ''' own, so rows written before a failure stay written. An empty list runs no SQL and returns
    ''' the untouched reply context.
    ''' </summary>
    Public Async Function UpdateSchoolListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncSchoolModels As List(Of syncSchoolModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim IsValid As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not IsValid.Success Then Return IsValid.ToServerReplyContext

        ' The same School columns live in either the normal or the master table, so only the
        ' suffix changes. With UseMasterDatabase set, the name becomes "tblSchoolMaster".
        Dim TableName As String = "tblSchool"
        If UseMasterDatabase Then TableName += "Master"


        ' The probe, update and insert commands are built once and reused for every model. That is
        ' why each one clears its parameters before it is refilled.
        Dim sqlCMD As New SqliteCommand("Select [SchoolID] from " & TableName & " where SchoolID = @SchoolID", LocalDatabase.LocalDatabaseConnection)
        sqlCMD.CommandType = CommandType.Text

        Dim sqlCMDUpdate As New SqliteCommand("Update " & TableName & " Set [SchoolID] = @SchoolID,[DFENumber] = @DFENumber,[FinancialCode] = @FinancialCode,[BillingMethod] = @BillingMethod,[Area] = @Area,[SchoolType] = @SchoolType,[LocalAuthority] = @LocalAuthority,[Ward] = @Ward,[SchoolCategory] = @SchoolCategory,[ConstitutionDate] = @ConstitutionDate,[Archive] = @Archive,[ArchivedDate] = @ArchivedDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [SchoolID]= @SchoolID", LocalDatabase.LocalDatabaseConnection)
        sqlCMDUpdate.CommandType = CommandType.Text

        Dim sqlCMDInsert As New SqliteCommand("Insert into " & TableName & "([SchoolID],[DFENumber],[FinancialCode],[BillingMethod],[Area],[SchoolType],[LocalAuthority],[Ward],[SchoolCategory],[ConstitutionDate],[Archive],[ArchivedDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SchoolID,@DFENumber,@FinancialCode,@BillingMethod,@Area,@SchoolType,@LocalAuthority,@Ward,@SchoolCategory,@ConstitutionDate,@Archive,@ArchivedDate,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        sqlCMDInsert.CommandType = CommandType.Text

        ' Only the catch blocks change this context, so on success it is returned in the state its
        ' constructor gave it.
        Dim ServerReplyContextOUT As New ServerReplyContext
        Try


            For Each _syncSchoolModel As syncSchoolModel In syncSchoolModels
                Dim ModelExists As Boolean = False

                ' A new database cannot hold the row yet, so the probe is skipped and every model
                ' goes to the insert branch.
                If LocalDatabase.IsNewDatabase Then
                    ModelExists = False
                Else

#Region "Check for existing record"
                    ' Without Clear, AddWithValue would stack a second @SchoolID onto the reused
                    ' command for each model after the first.
                    sqlCMD.Parameters.Clear()
                    sqlCMD.Parameters.AddWithValue("@SchoolID", _syncSchoolModel.SchoolID.ToString())

                    Try
                        ' Any returned row proves the SchoolID exists. The loop stops after the
                        ' first row because only presence matters.
                        Using Reader As SqliteDataReader = Await sqlCMD.ExecuteReaderAsync()
                            While Reader.Read
                                ModelExists = True
                                Exit While
                            End While
                        End Using
                    Catch ex As Exception
                        ' A failed probe returns at once, with the probe's SQL and parameters
                        ' documented for diagnosis. The Finally block still disposes all three
                        ' commands.
                        ServerReplyContextOUT.Success = False
                        ServerReplyContextOUT.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerReplyContextOUT.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCMD)
                        Return ServerReplyContextOUT
                    End Try

#End Region


                End If

                ' An existing row is overwritten column by column, and its RecordDeleted value is
                ' left unchanged.
                If ModelExists Then

#Region "Update local record"
                    sqlCMDUpdate.Parameters.Clear()

                    ' Optional Guid and DateTime fields go through SetSQLiteNullable with a type
                    ' hint, while SchoolID and SchoolType are stored as their string form.
                    sqlCMDUpdate.Parameters.AddWithValue("@SchoolID", _syncSchoolModel.SchoolID.ToString())
                    sqlCMDUpdate.Parameters.AddWithValue("@DFENumber", _syncSchoolModel.DFENumber)
                    sqlCMDUpdate.Parameters.AddWithValue("@FinancialCode", _syncSchoolModel.FinancialCode)
                    sqlCMDUpdate.Parameters.AddWithValue("@BillingMethod", _syncSchoolModel.BillingMethod)
                    sqlCMDUpdate.Parameters.AddWithValue("@Area", ProxyHelper.SetSQLiteNullable(_syncSchoolModel.Area, "Guid"))
                    sqlCMDUpdate.Parameters.AddWithValue("@SchoolType", _syncSchoolModel.SchoolType.ToString())
                    sqlCMDUpdate.Parameters.AddWithValue("@LocalAuthority", ProxyHelper.SetSQLiteNullable(_syncSchoolModel.LocalAuthority, "Guid"))
                    sqlCMDUpdate.Parameters.AddWithValue("@Ward", ProxyHelper.SetSQLiteNullable(_syncSchoolModel.Ward, "Guid"))
                    sqlCMDUpdate.Parameters.AddWithValue("@SchoolCategory", ProxyHelper.SetSQLiteNullable(_syncSchoolModel.SchoolCategory, "Guid"))
                    sqlCMDUpdate.Parameters.AddWithValue("@ConstitutionDate", ProxyHelper.SetSQLiteNullable(_syncSchoolModel.ConstitutionDate, "DateTime"))
                    sqlCMDUpdate.Parameters.AddWithValue("@Archive", _syncSchoolModel.Archive)
                    sqlCMDUpdate.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(_syncSchoolModel.ArchivedDate, "DateTime"))

                    ' A server-originated write clears ModifiedDateTime to NULL, so the row no
                    ' longer looks locally changed, and stamps LastSyncDateTime with the current
                    ' local time. The yyyy-MM-dd HH:mm format drops seconds, so 14:07:59 is stored
                    ' as 14:07.
                    If RecordInSync Then
                        'This is an update from the server
                        sqlCMDUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        sqlCMDUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                    Else
                        'This is a client update
                        sqlCMDUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        ' A client-originated write stamps ModifiedDateTime with now and keeps the
                        ' model's own LastSyncDateTime, so the row records that it changed after
                        ' its last sync.
                        sqlCMDUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", _syncSchoolModel.LastSyncDateTime))
                    End If

                    Try

                        ' An update that matches no row does not raise an error here. It can only
                        ' match nothing if the row vanished after the probe.
                        Await sqlCMDUpdate.ExecuteNonQueryAsync()

                    Catch ex As Exception
                        ' An update failure returns immediately with the failing command
                        ' documented, skipping the remaining models.
                        ServerReplyContextOUT.Success = False
                        ServerReplyContextOUT.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerReplyContextOUT.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCMDUpdate)
                        Return ServerReplyContextOUT
                    End Try

#End Region

                Else

#Region "Insert local record"
                    sqlCMDInsert.Parameters.Clear()

                    ' The insert binds the same values as the update. RecordDeleted is fixed to 0
                    ' in the SQL, so every newly written row starts as not deleted.
                    sqlCMDInsert.Parameters.AddWithValue("@SchoolID", _syncSchoolModel.SchoolID.ToString())
                    sqlCMDInsert.Parameters.AddWithValue("@DFENumber", _syncSchoolModel.DFENumber)
                    sqlCMDInsert.Parameters.AddWithValue("@FinancialCode", _syncSchoolModel.FinancialCode)
                    sqlCMDInsert.Parameters.AddWithValue("@BillingMethod", _syncSchoolModel.BillingMethod)
                    sqlCMDInsert.Parameters.AddWithValue("@Area", ProxyHelper.SetSQLiteNullable(_syncSchoolModel.Area, "Guid"))
                    sqlCMDInsert.Parameters.AddWithValue("@SchoolType", _syncSchoolModel.SchoolType.ToString())
                    sqlCMDInsert.Parameters.AddWithValue("@LocalAuthority", ProxyHelper.SetSQLiteNullable(_syncSchoolModel.LocalAuthority, "Guid"))
                    sqlCMDInsert.Parameters.AddWithValue("@Ward", ProxyHelper.SetSQLiteNullable(_syncSchoolModel.Ward, "Guid"))
                    sqlCMDInsert.Parameters.AddWithValue("@SchoolCategory", ProxyHelper.SetSQLiteNullable(_syncSchoolModel.SchoolCategory, "Guid"))
                    sqlCMDInsert.Parameters.AddWithValue("@ConstitutionDate", ProxyHelper.SetSQLiteNullable(_syncSchoolModel.ConstitutionDate, "DateTime"))
                    sqlCMDInsert.Parameters.AddWithValue("@Archive", _syncSchoolModel.Archive)
                    sqlCMDInsert.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(_syncSchoolModel.ArchivedDate, "DateTime"))

                    ' The timestamp rule is identical to the update branch, so a row looks the
                    ' same whether it was inserted or updated.
                    If RecordInSync Then
                        'This is an insert from the server
                        sqlCMDInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        sqlCMDInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                    Else
                        'This is a client update
                        sqlCMDInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        sqlCMDInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", _syncSchoolModel.LastSyncDateTime))
                    End If

                    Try

                        Await sqlCMDInsert.ExecuteNonQueryAsync()

                    Catch ex As Exception
                        ServerReplyContextOUT.Success = False
                        ServerReplyContextOUT.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ServerReplyContextOUT.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCMDInsert)
                        ' Unlike the probe and update failures, an insert failure leaves the loop
                        ' with Exit For. It then reaches the Finally block and the final Return,
                        ' carrying this error.
                        Exit For
                    End Try

#End Region

                End If

            Next

        Catch ex As Exception
            ' Catches anything the inner handlers do not cover, such as a failure while binding
            ' parameters, and attaches the connection string instead of one command's SQL.
            ServerReplyContextOUT.Success = False
            ServerReplyContextOUT.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ServerReplyContextOUT.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit path, including the early Returns inside the loop, so none of the
            ' three commands outlives the call.
            sqlCMD.Dispose()
            sqlCMDUpdate.Dispose()
            sqlCMDInsert.Dispose()
        End Try

        ' Reached after the loop finishes, after an insert failure, or after the outer catch.
        Return ServerReplyContextOUT
    End Function

#End Region

End Class
