' Writes a batch of customer records into a local SQLite customer table, inserting new rows and
' updating existing ones. The work runs inside one transaction. For each record, a lookup by
' CustomerID decides whether the prepared update or the prepared insert command runs. The first
' failure stops the batch and returns an error context, and the transaction is then disposed
' without commit. The RecordInSync flag decides whether the rows are stamped as just synced or as
' locally modified.
Imports System.Text.Json.Serialization
Imports System.Reflection
Imports System.Text.Json
Imports Microsoft.Data.Sqlite
Imports System.Data.Common

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Azure.Storage.Blobs

Partial Public Class CustomerProxy
    Inherits TortenixBaseProxy
    Implements ICustomerProxy

#Region "Database Actions"

#Region "Writes"

#End Region

#End Region
    ''' <summary>
    ''' Upserts every model in CustomerModels and reports the outcome in a ServerReplyContext. The
    ''' result is only changed on failure, so success is whatever a new ServerReplyContext holds. An
    ''' empty list runs no commands, commits an empty transaction and returns that untouched result.
    ''' The method returns on the first failing record.
    ''' </summary>
    Public Async Function UpdateCustomerListToSyncAsync(ByVal RecordInSync As Boolean, ByVal CustomerModels As List(Of CustomerModel)) As Task(Of ServerReplyContext)
        Dim _Result As New ServerReplyContext
        ' The target is tblCustomer, or tblCustomerMaster when UseMasterDatabase is set. The name
        ' is built once and concatenated into all three SQL texts below, so both tables must have
        ' the same columns.
        Dim _TableName As String = "tblCustomer"
        If UseMasterDatabase Then
            _TableName &= "Master"
        End If
        Using _Connection As New DatabaseConnection
            ' Passing True asks Microsoft.Data.Sqlite for a deferred transaction, so database
            ' locks are taken only when the first statement needs them. All three commands are
            ' bound to this transaction, so every write in the batch stands or falls together.
            Using _Transaction As SqliteTransaction = _Connection.Connection.BeginTransaction(True)
                ' The three commands are built once and reused for every record; only their
                ' parameters change per iteration.
                Dim _SelectCommand As New SqliteCommand("Select " & "[CustomerID] from " & _TableName & " where CustomerID = @CustomerID", _Connection.Connection, _Transaction)
                _SelectCommand.CommandType = CommandType.Text
                ' The update writes every column except RecordDeleted, so an update never clears
                ' or sets that flag. Assigning CustomerID to itself is harmless because the WHERE
                ' clause uses the same parameter.
                Dim _UpdateCommand As New SqliteCommand("Update " & _TableName & " Set " & "[CustomerID] = @CustomerID,[CustomerNo] = @CustomerNo,[CustomerKey] = @CustomerKey,[DatabaseMinorVersion] = @DatabaseMinorVersion,[SQLServer] = @SQLServer,[DatabasePool] = @DatabasePool,[DatabasePassword] = @DatabasePassword,[CustomerPrefix] = @CustomerPrefix,[CustomerSuffix] = @CustomerSuffix,[AvailableTextMsgs] = @AvailableTextMsgs,[CustomerNoTxt] = @CustomerNoTxt,[MailDomain] = @MailDomain,[Status] = @Status,[PaymentProvider] = @PaymentProvider,[PaymentProviderAPIUrl] = @PaymentProviderAPIUrl,[PaymentProviderPortalUrl] = @PaymentProviderPortalUrl,[PaymentProviderClientKey] = @PaymentProviderClientKey,[PaymentProviderServiceKey] = @PaymentProviderServiceKey,[PaymentProviderPassword] = @PaymentProviderPassword,[PaymentProviderRef] = @PaymentProviderRef,[APIKey0] = @APIKey0,[APIKey1] = @APIKey1,[APIKey2] = @APIKey2,[Federated] = @Federated,[CustomerType] = @CustomerType,[CurrentUserLicences] = @CurrentUserLicences,[CurrentSupportLicences] = @CurrentSupportLicences,[PaymentFundCode] = @PaymentFundCode,[PaymentBudgetCode] = @PaymentBudgetCode,[PaymentVATCode] = @PaymentVATCode,[PaymentProviderAPIClientKey] = @PaymentProviderAPIClientKey,[PaymentProviderAPIPassword] = @PaymentProviderAPIPassword,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where " & " [CustomerID]= @CustomerID", _Connection.Connection, _Transaction)
                _UpdateCommand.CommandType = CommandType.Text
                ' New rows get RecordDeleted as the literal 0, not from the model. The column and
                ' value lists must stay in the same order and count, 36 each.
                Dim _InsertCommand As New SqliteCommand("Insert into " & _TableName & "(" & "[CustomerID],[CustomerNo],[CustomerKey],[DatabaseMinorVersion],[SQLServer],[DatabasePool],[DatabasePassword],[CustomerPrefix],[CustomerSuffix],[AvailableTextMsgs],[CustomerNoTxt],[MailDomain],[Status],[PaymentProvider],[PaymentProviderAPIUrl],[PaymentProviderPortalUrl],[PaymentProviderClientKey],[PaymentProviderServiceKey],[PaymentProviderPassword],[PaymentProviderRef],[APIKey0],[APIKey1],[APIKey2],[Federated],[CustomerType],[CurrentUserLicences],[CurrentSupportLicences],[PaymentFundCode],[PaymentBudgetCode],[PaymentVATCode],[PaymentProviderAPIClientKey],[PaymentProviderAPIPassword],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (" & "@CustomerID,@CustomerNo,@CustomerKey,@DatabaseMinorVersion,@SQLServer,@DatabasePool,@DatabasePassword,@CustomerPrefix,@CustomerSuffix,@AvailableTextMsgs,@CustomerNoTxt,@MailDomain,@Status,@PaymentProvider,@PaymentProviderAPIUrl,@PaymentProviderPortalUrl,@PaymentProviderClientKey,@PaymentProviderServiceKey,@PaymentProviderPassword,@PaymentProviderRef,@APIKey0,@APIKey1,@APIKey2,@Federated,@CustomerType,@CurrentUserLicences,@CurrentSupportLicences,@PaymentFundCode,@PaymentBudgetCode,@PaymentVATCode,@PaymentProviderAPIClientKey,@PaymentProviderAPIPassword,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", _Connection.Connection, _Transaction)
                _InsertCommand.CommandType = CommandType.Text
                Try
                    ' A null CustomerModels throws when the loop starts, and the outer Catch
                    ' handles it. If the list holds the same CustomerID twice, the first copy is
                    ' inserted. The second copy then finds that row, because the lookup runs on
                    ' the same connection and transaction, and updates it.
                    For Each _CustomerRecord As CustomerModel In CustomerModels
                        Dim _RecordExists As Boolean = False
                        ' AddWithValue appends a new parameter each time, so the collection is
                        ' cleared first. Otherwise a second @CustomerID would build up on each
                        ' pass through the loop.
                        _SelectCommand.Parameters.Clear()
                        ' The ID is bound as text, the same form used by the insert and update, so
                        ' lookups match rows this method wrote.
                        _SelectCommand.Parameters.AddWithValue("@CustomerID", _CustomerRecord.CustomerID.ToString())
                        Try
                            ' The row values are never read. Any returned row just marks the
                            ' record as existing, so zero rows leads to an insert.
                            Using reader As SqliteDataReader = Await _SelectCommand.ExecuteReaderAsync
                                While reader.Read
                                    _RecordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A failed lookup ends the whole batch. The attached command text
                            ' comes from ProxyHelper.DocumentSQLiteCommand, and returning here
                            ' leaves both Using blocks without a commit.
                            _Result.Success = False
                            _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_SelectCommand)
                            Return _Result
                        End Try

                        ' The existence flag chooses between the two prepared commands. Both bind
                        ' the same 35 model-derived values and differ only in SQL and in how
                        ' RecordDeleted is handled.
                        If _RecordExists Then
                            ' The clear is needed for the same reason as on the select: parameters
                            ' from the previous record would otherwise remain on the reused
                            ' command.
                            _UpdateCommand.Parameters.Clear()
                            Try
                                _UpdateCommand.Parameters.AddWithValue("@CustomerID", _CustomerRecord.CustomerID.ToString())
                                _UpdateCommand.Parameters.AddWithValue("@CustomerNo", _CustomerRecord.CustomerNo)
                                _UpdateCommand.Parameters.AddWithValue("@CustomerKey", _CustomerRecord.CustomerKey)
                                _UpdateCommand.Parameters.AddWithValue("@DatabaseMinorVersion", _CustomerRecord.DatabaseMinorVersion)
                                _UpdateCommand.Parameters.AddWithValue("@SQLServer", _CustomerRecord.SQLServer)
                                _UpdateCommand.Parameters.AddWithValue("@DatabasePool", _CustomerRecord.DatabasePool)
                                _UpdateCommand.Parameters.AddWithValue("@DatabasePassword", _CustomerRecord.DatabasePassword)
                                _UpdateCommand.Parameters.AddWithValue("@CustomerPrefix", _CustomerRecord.CustomerPrefix)
                                _UpdateCommand.Parameters.AddWithValue("@CustomerSuffix", _CustomerRecord.CustomerSuffix)
                                _UpdateCommand.Parameters.AddWithValue("@AvailableTextMsgs", _CustomerRecord.AvailableTextMsgs)
                                _UpdateCommand.Parameters.AddWithValue("@CustomerNoTxt", _CustomerRecord.CustomerNoTxt)
                                _UpdateCommand.Parameters.AddWithValue("@MailDomain", _CustomerRecord.MailDomain)
                                _UpdateCommand.Parameters.AddWithValue("@Status", _CustomerRecord.Status)
                                _UpdateCommand.Parameters.AddWithValue("@PaymentProvider", _CustomerRecord.PaymentProvider)
                                _UpdateCommand.Parameters.AddWithValue("@PaymentProviderAPIUrl", _CustomerRecord.PaymentProviderAPIUrl)
                                _UpdateCommand.Parameters.AddWithValue("@PaymentProviderPortalUrl", _CustomerRecord.PaymentProviderPortalUrl)
                                _UpdateCommand.Parameters.AddWithValue("@PaymentProviderClientKey", _CustomerRecord.PaymentProviderClientKey)
                                _UpdateCommand.Parameters.AddWithValue("@PaymentProviderServiceKey", _CustomerRecord.PaymentProviderServiceKey)
                                _UpdateCommand.Parameters.AddWithValue("@PaymentProviderPassword", _CustomerRecord.PaymentProviderPassword)
                                _UpdateCommand.Parameters.AddWithValue("@PaymentProviderRef", _CustomerRecord.PaymentProviderRef)
                                ' APIKey0 is always written as its string form, while APIKey1 and
                                ' APIKey2 go through SetSQLiteNullable with the "Guid" type name
                                ' before binding.
                                _UpdateCommand.Parameters.AddWithValue("@APIKey0", _CustomerRecord.APIKey0.ToString)
                                _UpdateCommand.Parameters.AddWithValue("@APIKey1", SetSQLiteNullable(_CustomerRecord.APIKey1, "Guid"))
                                _UpdateCommand.Parameters.AddWithValue("@APIKey2", SetSQLiteNullable(_CustomerRecord.APIKey2, "Guid"))
                                _UpdateCommand.Parameters.AddWithValue("@Federated", _CustomerRecord.Federated)
                                _UpdateCommand.Parameters.AddWithValue("@CustomerType", _CustomerRecord.CustomerType)
                                _UpdateCommand.Parameters.AddWithValue("@CurrentUserLicences", _CustomerRecord.CurrentUserLicences)
                                _UpdateCommand.Parameters.AddWithValue("@CurrentSupportLicences", _CustomerRecord.CurrentSupportLicences)
                                _UpdateCommand.Parameters.AddWithValue("@PaymentFundCode", _CustomerRecord.PaymentFundCode)
                                _UpdateCommand.Parameters.AddWithValue("@PaymentBudgetCode", _CustomerRecord.PaymentBudgetCode)
                                _UpdateCommand.Parameters.AddWithValue("@PaymentVATCode", _CustomerRecord.PaymentVATCode)
                                _UpdateCommand.Parameters.AddWithValue("@PaymentProviderAPIClientKey", _CustomerRecord.PaymentProviderAPIClientKey)
                                _UpdateCommand.Parameters.AddWithValue("@PaymentProviderAPIPassword", _CustomerRecord.PaymentProviderAPIPassword)
                                _UpdateCommand.Parameters.AddWithValue("@Archive", _CustomerRecord.Archive)
                                ' When the caller marks the batch as in sync, ModifiedDateTime is
                                ' cleared to NULL and LastSyncDateTime becomes the current local
                                ' time. Otherwise ModifiedDateTime is stamped with now and the
                                ' record's own LastSyncDateTime is kept.
                                If RecordInSync Then
                                    _UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' The pattern gives a fixed-width 23-character text: 4-digit
                                    ' year, then 2-digit month, day, hour, minute and second, then
                                    ' 3-digit milliseconds. Because every field is zero-padded,
                                    ' sorting these strings as text matches sorting them by time.
                                    ' DateTime.Now is local time, not UTC.
                                    _UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", System.DateTime.Now))
                                Else
                                    _UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", System.DateTime.Now))
                                    ' The model's LastSyncDateTime is formatted with the same
                                    ' pattern, so stored values keep one text layout whichever
                                    ' branch ran.
                                    _UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", _CustomerRecord.LastSyncDateTime))
                                End If
                                ' The affected-row count is ignored. The earlier lookup already
                                ' showed the row exists within this transaction.
                                Await _UpdateCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                _Result.Success = False
                                ' The error context comes from ProxyHelper.GetErrorContext with
                                ' the current method's description. The attached text documents
                                ' the update command as it was bound for the failing record.
                                _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_UpdateCommand)
                                Return _Result
                            End Try
                        Else
                            ' We need to insert the record
                            Try
                                ' The insert path binds the same 35 parameters in the same order
                                ' as the update path. Any column added to one must be added to the
                                ' other and to both SQL texts.
                                _InsertCommand.Parameters.Clear()
                                _InsertCommand.Parameters.AddWithValue("@CustomerID", _CustomerRecord.CustomerID.ToString())
                                _InsertCommand.Parameters.AddWithValue("@CustomerNo", _CustomerRecord.CustomerNo)
                                _InsertCommand.Parameters.AddWithValue("@CustomerKey", _CustomerRecord.CustomerKey)
                                _InsertCommand.Parameters.AddWithValue("@DatabaseMinorVersion", _CustomerRecord.DatabaseMinorVersion)
                                _InsertCommand.Parameters.AddWithValue("@SQLServer", _CustomerRecord.SQLServer)
                                _InsertCommand.Parameters.AddWithValue("@DatabasePool", _CustomerRecord.DatabasePool)
                                _InsertCommand.Parameters.AddWithValue("@DatabasePassword", _CustomerRecord.DatabasePassword)
                                _InsertCommand.Parameters.AddWithValue("@CustomerPrefix", _CustomerRecord.CustomerPrefix)
                                _InsertCommand.Parameters.AddWithValue("@CustomerSuffix", _CustomerRecord.CustomerSuffix)
                                _InsertCommand.Parameters.AddWithValue("@AvailableTextMsgs", _CustomerRecord.AvailableTextMsgs)
                                _InsertCommand.Parameters.AddWithValue("@CustomerNoTxt", _CustomerRecord.CustomerNoTxt)
                                _InsertCommand.Parameters.AddWithValue("@MailDomain", _CustomerRecord.MailDomain)
                                _InsertCommand.Parameters.AddWithValue("@Status", _CustomerRecord.Status)
                                _InsertCommand.Parameters.AddWithValue("@PaymentProvider", _CustomerRecord.PaymentProvider)
                                _InsertCommand.Parameters.AddWithValue("@PaymentProviderAPIUrl", _CustomerRecord.PaymentProviderAPIUrl)
                                _InsertCommand.Parameters.AddWithValue("@PaymentProviderPortalUrl", _CustomerRecord.PaymentProviderPortalUrl)
                                _InsertCommand.Parameters.AddWithValue("@PaymentProviderClientKey", _CustomerRecord.PaymentProviderClientKey)
                                _InsertCommand.Parameters.AddWithValue("@PaymentProviderServiceKey", _CustomerRecord.PaymentProviderServiceKey)
                                _InsertCommand.Parameters.AddWithValue("@PaymentProviderPassword", _CustomerRecord.PaymentProviderPassword)
                                _InsertCommand.Parameters.AddWithValue("@PaymentProviderRef", _CustomerRecord.PaymentProviderRef)
                                _InsertCommand.Parameters.AddWithValue("@APIKey0", _CustomerRecord.APIKey0.ToString)
                                _InsertCommand.Parameters.AddWithValue("@APIKey1", SetSQLiteNullable(_CustomerRecord.APIKey1, "Guid"))
                                _InsertCommand.Parameters.AddWithValue("@APIKey2", SetSQLiteNullable(_CustomerRecord.APIKey2, "Guid"))
                                _InsertCommand.Parameters.AddWithValue("@Federated", _CustomerRecord.Federated)
                                _InsertCommand.Parameters.AddWithValue("@CustomerType", _CustomerRecord.CustomerType)
                                _InsertCommand.Parameters.AddWithValue("@CurrentUserLicences", _CustomerRecord.CurrentUserLicences)
                                _InsertCommand.Parameters.AddWithValue("@CurrentSupportLicences", _CustomerRecord.CurrentSupportLicences)
                                _InsertCommand.Parameters.AddWithValue("@PaymentFundCode", _CustomerRecord.PaymentFundCode)
                                _InsertCommand.Parameters.AddWithValue("@PaymentBudgetCode", _CustomerRecord.PaymentBudgetCode)
                                _InsertCommand.Parameters.AddWithValue("@PaymentVATCode", _CustomerRecord.PaymentVATCode)
                                _InsertCommand.Parameters.AddWithValue("@PaymentProviderAPIClientKey", _CustomerRecord.PaymentProviderAPIClientKey)
                                _InsertCommand.Parameters.AddWithValue("@PaymentProviderAPIPassword", _CustomerRecord.PaymentProviderAPIPassword)
                                _InsertCommand.Parameters.AddWithValue("@Archive", _CustomerRecord.Archive)
                                ' The timestamp rules match the update branch, so a record's
                                ' stamps do not depend on whether it was new.
                                If RecordInSync Then
                                    _InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    _InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now()))
                                Else
                                    _InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now()))
                                    _InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", _CustomerRecord.LastSyncDateTime))
                                End If
                                ' A constraint violation or type error here is caught just below
                                ' and ends the batch. Any earlier inserts and updates are then
                                ' discarded along with the uncommitted transaction.
                                Await _InsertCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                _Result.Success = False
                                _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                ' The attached text is built from the insert command so the
                                ' failing values can be inspected.
                                _Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_InsertCommand)
                                Return _Result
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' This handler sees failures outside the per-command Try blocks, for example a
                    ' null list or an error raised while enumerating it.
                    _Result.Success = False
                    _Result.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    ' Unlike the inner handlers, this one attaches the connection's connection
                    ' string instead of a command description.
                    _Result.ErrorContext.AdditionalInformation = "Connection String : " & _Connection.Connection.ConnectionString
                    Return _Result
                End Try
                ' Commit is reached only when every record was written; each early Return above
                ' skips it, and the transaction is disposed uncommitted.
                _Transaction.Commit()
            End Using
        End Using
        ' On success, this is the same result object created at the start, with no fields changed
        ' by this method.
        Return _Result
    End Function
#Region "Support"

#End Region

End Class
