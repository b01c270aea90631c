' Writes a batch of school records into a local SQLite table as an upsert, and requests a school's
' activity counts through the base proxy's list call. The upsert runs every row inside one
' transaction on one connection. For each model, a lookup by SchoolID chooses between a reused
' update command and a reused insert command. Only a pass through the whole list reaches Commit.
' Every failure path fills a ServerReplyContext with Success set to False and error details, then
' returns at once and leaves the transaction uncommitted. The caller's sync flag decides which of
' the two timestamp columns gets the current time.
#Region " Imports "

Imports Tortenix.Xperios.Core
Imports System.Runtime.CompilerServices
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Text.Json
Imports System.Xml.Serialization
Imports System.Buffers.Text
Imports System.Net.Http.Json
Imports System.Reflection

Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

#End Region

Partial Public Class SchoolProxy
    Inherits TortenixBaseProxy

#Region " Subs "

#End Region

#Region " Functions "

    ''' <summary>
    ''' Upserts each SchoolModel in list order and returns the reply context. A SchoolID repeated
    ''' later in the list finds the row written earlier in the same transaction, so it becomes an
    ''' update. With an empty list no command runs, the empty transaction commits, and the reply
    ''' comes back as freshly constructed. RecordInSync True clears ModifiedDateTime and sets
    ''' LastSyncDateTime to now. False sets ModifiedDateTime to now and copies LastSyncDateTime from
    ''' the model.
    ''' </summary>
    Public Async Function UpdateSchoolListToSyncAsync(RecordInSync As Boolean, SchoolModels As List(Of SchoolModel)) As Task(Of ServerReplyContext)
        Dim _ServerReplyContext As New ServerReplyContext
        Dim TableName As String = "tblSchool"
        ' The table is tblSchool, or tblSchoolMaster when UseMasterDatabase is set, and all three
        ' commands below use this same name.
        If UseMasterDatabase Then TableName &= "Master"

        ' The connection wraps the transaction, so it stays open until after Commit and is
        ' disposed when the method returns.
        Using _DatachaseConnection As New DatabaseConnection

            ' In Microsoft.Data.Sqlite, True asks for a deferred transaction, so SQLite takes its
            ' write lock at the first write rather than here. Leaving this Using block without
            ' Commit rolls back every row written so far.
            Using tran As SqliteTransaction = _DatachaseConnection.Connection.BeginTransaction(True)

                ' The lookup, update and insert commands are built once with the transaction
                ' attached and are reused for every model in the loop.
                Dim cmdCheckForRecord As New SqliteCommand("Select [SchoolID] from " & TableName & " where SchoolID = @SchoolID",
                                                    _DatachaseConnection.Connection, tran)
                cmdCheckForRecord.CommandType = CommandType.Text

                Dim updateCmd As New SqliteCommand("Update " & TableName & " Set [SchoolID] = @SchoolID,[DFENumber] = @DFENumber,[BillingMethod] = @BillingMethod,[Area] = @Area,[SchoolType] = @SchoolType,[Funding] = @Funding,[LocalAuthority] = @LocalAuthority,[Ward] = @Ward,[SchoolCategory] = @SchoolCategory,[Prospectus] = @Prospectus,[FinancialCode] = @FinancialCode,[LastSLANotification] = @LastSLANotification,[LastConfirmDiaryNotification] = @LastConfirmDiaryNotification,[Manager] = @Manager,[Archive] = @Archive,[AlternativeTermBreak] = @AlternativeTermBreak,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [SchoolID]= @SchoolID", _DatachaseConnection.Connection, tran)
                updateCmd.CommandType = CommandType.Text

                Dim insertCmd As New SqliteCommand("Insert into " & TableName & "([SchoolID],[DFENumber],[BillingMethod],[Area],[SchoolType],[Funding],[LocalAuthority],[Ward],[SchoolCategory],[Prospectus],[FinancialCode],[LastSLANotification],[LastConfirmDiaryNotification],[Manager],[Archive],[AlternativeTermBreak],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SchoolID,@DFENumber,@BillingMethod,@Area,@SchoolType,@Funding,@LocalAuthority,@Ward,@SchoolCategory,@Prospectus,@FinancialCode,@LastSLANotification,@LastConfirmDiaryNotification,@Manager,@Archive,@AlternativeTermBreak,@ModifiedDateTime,@LastSyncDateTime,0)", _DatachaseConnection.Connection, tran)
                insertCmd.CommandType = CommandType.Text

                Try

                    For Each _SchoolModel In SchoolModels
                        Dim _RecordExists As Boolean = False

                        ' Parameters are cleared before each reuse because AddWithValue appends to
                        ' the collection rather than replacing an earlier value of the same name.
                        cmdCheckForRecord.Parameters.Clear()
                        ' The Guid is bound as its string form, the same form the insert writes,
                        ' so lookups match rows this method created.
                        cmdCheckForRecord.Parameters.AddWithValue("@SchoolID", _SchoolModel.SchoolID.ToString)

                        Try
                            ' Any returned row sets _RecordExists. The Using disposes the reader
                            ' before the update or insert executes on the same connection.
                            Using _Reader As SqliteDataReader = Await cmdCheckForRecord.ExecuteReaderAsync()
                                While _Reader.Read
                                    _RecordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A failed lookup ends the whole batch. AdditionalInformation gets the
                            ' lookup command as rendered by ProxyHelper.DocumentSQLiteCommand, so
                            ' the report shows which SQL failed.
                            _ServerReplyContext.Success = False
                            _ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            _ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdCheckForRecord)
                            Return _ServerReplyContext
                        End Try

                        If _RecordExists Then

                            updateCmd.Parameters.Clear()
                            Try

                                ' SchoolID is both the key in the WHERE clause and a SET target
                                ' with the same value, so the update never changes a row's key.
                                ' The update leaves RecordDeleted untouched, while the insert
                                ' writes 0.
                                updateCmd.Parameters.AddWithValue("@SchoolID", _SchoolModel.SchoolID.ToString)
                                updateCmd.Parameters.AddWithValue("@DFENumber", _SchoolModel.DFENumber)
                                updateCmd.Parameters.AddWithValue("@BillingMethod", _SchoolModel.BillingMethod)
                                ' Guid and DateTime fields go through SetSQLiteNullable with a
                                ' type tag. DFENumber, BillingMethod, FinancialCode, Archive and
                                ' AlternativeTermBreak are bound directly.
                                updateCmd.Parameters.AddWithValue("@Area", SetSQLiteNullable(_SchoolModel.Area, "Guid"))
                                ' SchoolType is stored as its ToString text.
                                updateCmd.Parameters.AddWithValue("@SchoolType", _SchoolModel.SchoolType.ToString)
                                updateCmd.Parameters.AddWithValue("@Funding", SetSQLiteNullable(_SchoolModel.Funding, "Guid"))
                                updateCmd.Parameters.AddWithValue("@LocalAuthority", SetSQLiteNullable(_SchoolModel.LocalAuthority, "Guid"))
                                updateCmd.Parameters.AddWithValue("@Ward", SetSQLiteNullable(_SchoolModel.Ward, "Guid"))
                                updateCmd.Parameters.AddWithValue("@SchoolCategory", SetSQLiteNullable(_SchoolModel.SchoolCategory, "Guid"))
                                updateCmd.Parameters.AddWithValue("@Prospectus", SetSQLiteNullable(_SchoolModel.Prospectus, "Guid"))
                                updateCmd.Parameters.AddWithValue("@FinancialCode", _SchoolModel.FinancialCode)
                                updateCmd.Parameters.AddWithValue("@LastSLANotification", SetSQLiteNullable(_SchoolModel.LastSLANotification, "DateTime"))
                                updateCmd.Parameters.AddWithValue("@LastConfirmDiaryNotification", SetSQLiteNullable(_SchoolModel.LastConfirmDiaryNotification, "DateTime"))
                                updateCmd.Parameters.AddWithValue("@Manager", SetSQLiteNullable(_SchoolModel.Manager, "Guid"))
                                updateCmd.Parameters.AddWithValue("@Archive", _SchoolModel.Archive)
                                updateCmd.Parameters.AddWithValue("@AlternativeTermBreak", _SchoolModel.AlternativeTermBreak)

                                ' Both branches stamp Date.Now, which is local time, as yyyy-MM-dd
                                ' HH:mm:ss.fff. This is fixed-width text whose time part looks
                                ' like 14:05:09.123, so stored values compare correctly as
                                ' strings.
                                If RecordInSync Then
                                    ' In sync, ModifiedDateTime becomes NULL and LastSyncDateTime
                                    ' records this moment.
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    updateCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    ' When not in sync, the model's own LastSyncDateTime is
                                    ' written back in the same format, so the previous sync time
                                    ' is kept while ModifiedDateTime records the local change.
                                    updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{_SchoolModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                ' The affected-row count is ignored, because the lookup just above
                                ' already found a matching row.
                                Await updateCmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ' This is the same failure shape as the lookup, but it documents
                                ' the update command with whatever parameters were bound.
                                _ServerReplyContext.Success = False
                                _ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                _ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                                Return _ServerReplyContext
                            End Try
                        Else

                            Try
                                ' Parameter binding is inside the Try, so an exception from a
                                ' model property or SetSQLiteNullable is reported together with
                                ' the insert command's partly bound parameters.
                                insertCmd.Parameters.Clear()
                                insertCmd.Parameters.AddWithValue("@SchoolID", _SchoolModel.SchoolID.ToString)
                                insertCmd.Parameters.AddWithValue("@DFENumber", _SchoolModel.DFENumber)
                                insertCmd.Parameters.AddWithValue("@BillingMethod", _SchoolModel.BillingMethod)
                                insertCmd.Parameters.AddWithValue("@Area", SetSQLiteNullable(_SchoolModel.Area, "Guid"))
                                insertCmd.Parameters.AddWithValue("@SchoolType", _SchoolModel.SchoolType.ToString)
                                insertCmd.Parameters.AddWithValue("@Funding", SetSQLiteNullable(_SchoolModel.Funding, "Guid"))
                                insertCmd.Parameters.AddWithValue("@LocalAuthority", SetSQLiteNullable(_SchoolModel.LocalAuthority, "Guid"))
                                insertCmd.Parameters.AddWithValue("@Ward", SetSQLiteNullable(_SchoolModel.Ward, "Guid"))
                                insertCmd.Parameters.AddWithValue("@SchoolCategory", SetSQLiteNullable(_SchoolModel.SchoolCategory, "Guid"))
                                insertCmd.Parameters.AddWithValue("@Prospectus", SetSQLiteNullable(_SchoolModel.Prospectus, "Guid"))
                                insertCmd.Parameters.AddWithValue("@FinancialCode", _SchoolModel.FinancialCode)
                                insertCmd.Parameters.AddWithValue("@LastSLANotification", SetSQLiteNullable(_SchoolModel.LastSLANotification, "DateTime"))
                                insertCmd.Parameters.AddWithValue("@LastConfirmDiaryNotification", SetSQLiteNullable(_SchoolModel.LastConfirmDiaryNotification, "DateTime"))
                                insertCmd.Parameters.AddWithValue("@Manager", SetSQLiteNullable(_SchoolModel.Manager, "Guid"))
                                insertCmd.Parameters.AddWithValue("@Archive", _SchoolModel.Archive)
                                insertCmd.Parameters.AddWithValue("@AlternativeTermBreak", _SchoolModel.AlternativeTermBreak)

                                If RecordInSync Then
                                    ' The timestamp rule matches the update branch. RecordDeleted
                                    ' is fixed to 0 in the SQL text itself, so every inserted row
                                    ' starts with that value.
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    insertCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    insertCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{_SchoolModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await insertCmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                _ServerReplyContext.Success = False
                                _ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                _ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                                ' Like the lookup and update failures, this returns before Commit, so
                                ' rows written before the failing insert are rolled back.
                                Return _ServerReplyContext
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' A failure outside the per-row handlers is recorded with the connection
                    ' string, then returned before Commit.
                    _ServerReplyContext.Success = False
                    _ServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    _ServerReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & _DatachaseConnection.Connection.ConnectionString
                    Return _ServerReplyContext
                End Try

                ' This line is reached only when every model was written. It is the single point
                ' where the batch becomes durable, and the reply still carries its initial Success
                ' value.
                tran.Commit()

            End Using

            ' The reply is returned after the transaction is disposed but inside the connection's
            ' Using, so the connection is released as the method exits.
            Return _ServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' This call goes through the base proxy's GetModelListAsync with route
    ''' School/SelectActivityCount, rather than through the local SQLite connection used above.
    ''' </summary>
    Public Async Function SelectActivityCountAsync(SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of School_SelectActivityCountModel))
        ' Guid interpolation uses the hyphenated form, which holds only hex digits and hyphens, so
        ' the parameter text needs no escaping.
        Dim parameters = $"SchoolID={SchoolID}"
        ' ConfigureAwait(False) resumes without the captured synchronization context, and the
        ' returned context is passed to the caller unchanged.
        Dim _ServerModelContext = Await GetModelListAsync(Of School_SelectActivityCountModel)("School/SelectActivityCount", parameters).ConfigureAwait(False)

        Return _ServerModelContext
    End Function

#End Region

End Class
