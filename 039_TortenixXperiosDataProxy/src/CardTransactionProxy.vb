' Keeps a local SQLite table of card transactions in step with a remote service, and exposes reads
' and writes on both sides. Remote calls go through inherited helpers such as GetModelListAsync,
' GetModelAsync, UpdateModelAsync, UpdateModelListAsync and GetToSyncAsync, using resource names
' and query strings built here. Each local method opens its own DatabaseConnection and picks
' tblCardTransaction or tblCardTransactionMaster from UseMasterDatabase. The local queries rely on
' the table that ValidateLocalTable creates or rebuilds. The sync methods then upsert or delete
' rows, and the lookup methods read the non-deleted rows back through ReadLookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
''' <summary>
''' All state lives in inherited members. UseMasterDatabase selects the table for every local method
''' here. APIKey and UseUnauthorisedAPIService are set in the constructors but read nowhere in this
''' class, so they matter only to inherited code.
''' </summary>
Public Class CardTransactionProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves every inherited setting at its base default.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Defaults UseUnauthorisedAPIService to True, while the Boolean-only overload below defaults
    ''' it to False, so switching overloads silently changes that setting.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no APIKey, so whatever the base class holds is kept.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at version 1. Returns False when the
    ''' table had to be created, or dropped and recreated, which also means any rows it held are
    ''' gone. Any failing step returns Success False with that step's error.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim l_reply As New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True}
        Dim Tablename = "tblCardTransaction"

        If Me.UseMasterDatabase Then Tablename = Tablename & "Master"

        Using DBC As New DatabaseConnection
            ' Expected schema version. A stored version that differs in either direction forces a
            ' rebuild.
            Dim l_Version = 1
            Dim l_VersionReply = LocalDatabase.GetLocalObjectVersionNo(Tablename, DBC.Connection)
            ' The version is read first. If that read fails, its error is turned into a Boolean
            ' reply carrying False and returned before the table is touched.
            If l_VersionReply.Success = False Then
                l_reply = l_VersionReply.AsServerObjectReplyContext(Of Boolean)(False)
                Return l_reply
            End If
            Dim l_exists = LocalDatabase.TableExists(Tablename, DBC.Connection)
            If l_exists.Success = False Then Return l_exists

            ' Rebuilds when the version differs or the table is missing. For example, stored
            ' version 0 with the table present means drop then create, and version 1 with the
            ' table absent means create only.
            If l_VersionReply.ReplyObject <> l_Version OrElse l_exists.ReplyObject = False Then
                Dim l_retvals As List(Of String)

                ' Drops only a table that exists, because a plain SQLite DROP TABLE on a missing
                ' table raises an error and would fail the rebuild.
                If l_exists.ReplyObject Then
                    Dim l_dropped = LocalDatabase.ExecuteLocalSQL("Drop table " & Tablename & "", DBC.Connection)
                    If l_dropped.Success = False Then
                        l_reply.Success = False
                        l_reply.ErrorContext = l_dropped.ErrorContext
                        Return l_reply
                    End If
                End If

                ' The model supplies one or more creation statements, run in order on the same
                ' connection. The first one that fails stops the loop and returns its error, and
                ' statements already run stay applied.
                l_retvals = CardTransactionModel.GetCreateSQLite(Me.UseMasterDatabase)

                For Each s In l_retvals
                    Dim l_created = LocalDatabase.ExecuteLocalSQL(s, DBC.Connection)
                    If l_created.Success = False Then
                        l_reply.Success = False
                        l_reply.ErrorContext = l_created.ErrorContext
                        Return l_reply
                    End If
                Next
                ' Tells the caller the table was freshly built.
                l_reply.ReplyObject = False
            End If

        End Using
        Return l_reply
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model by column name, so the column order in the
    ''' table doesn't matter. The three optional Guid links go through ReadSQLiteNullable with a
    ''' Guid hint, while the key is parsed directly. It is Shared so the lookup loop can call it per
    ''' row without extra state.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKCardTransactionModel
        Dim CardTransactionModel As New LKCardTransactionModel

        ' The sync methods write the key as Guid.ToString text, which is the form Guid.Parse reads
        ' back here.
        CardTransactionModel.CardTransaction = System.Guid.Parse(sdr("CardTransaction"))
        CardTransactionModel.TransDate = sdr("TransDate")
        CardTransactionModel.TransValue = sdr("TransValue")
        CardTransactionModel.InvoiceTransID = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr("InvoiceTransID"), "Guid")
        CardTransactionModel.PaymentScheduleLine = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr("PaymentScheduleLine"), "Guid")
        CardTransactionModel.CardTransRef = sdr("CardTransRef")
        CardTransactionModel.AuthorisationCode = sdr("AuthorisationCode")
        CardTransactionModel.SecurityKey = sdr("SecurityKey")
        CardTransactionModel.CustomerRef = sdr("CustomerRef")
        CardTransactionModel.Last4Digits = sdr("Last4Digits")
        CardTransactionModel.CardType = sdr("CardType")
        CardTransactionModel.Expires = sdr("Expires")
        CardTransactionModel.Status = sdr("Status")
        CardTransactionModel.StatusDetail = sdr("StatusDetail")
        CardTransactionModel.ParentCardTransaction = CoreFunctions.ReadSQLiteNullable(Of System.Guid)(sdr("ParentCardTransaction"), "Guid")
        CardTransactionModel.RefundedValue = sdr("RefundedValue")

        Return CardTransactionModel
    End Function

    ''' <summary>
    ''' Builds the base query with no WHERE or ORDER BY. CardTransactionLookupAsync appends both, so
    ''' anything changed here must still accept a trailing where clause.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim Tablename = "tblCardTransaction"
        If Me.UseMasterDatabase Then Tablename = Tablename & "Master"

        LookupSQL = "Select * from " & Tablename & ""
    End Function

    ''' <summary>
    ''' Sends FromPoint as UTC in ISO-8601 form with milliseconds and a Z suffix, so the server gets
    ''' the same instant whatever the local time zone.
    ''' </summary>
    Public Async Function SelectTransactionsByTransDateAsync(FromPoint As Date) As Task(Of ServerModelListReplyContext(Of CardTransaction_SelectTransactionsByTransDateModel))
        ' The interpolated string only turns the doubled braces into the template FromPoint={0},
        ' which String.Format then fills.
        Dim l_urlsuffixstring = String.Format($"FromPoint={{0}}", FromPoint.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
        Return Await Me.GetModelListAsync(Of CardTransaction_SelectTransactionsByTransDateModel)($"CardTransaction/SelectTransactionsByTransDate", l_urlsuffixstring).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Sends only models flagged as added, modified or deleted. After a successful call,
    ''' AcceptAllChanges resets tracking on each sent model; on failure the flags stay, so the same
    ''' models are picked up next time. An empty input makes no server call and returns a fresh
    ''' ServerReplyContext. A non-empty list with nothing changed still calls UpdateModelListAsync,
    ''' with an empty list.
    ''' </summary>
    Public Async Function UpdateCardTransactionModelListAsync(CardTransactionModels As List(Of CardTransactionModel)) As Task(Of ServerReplyContext)
        If CardTransactionModels.Count > 0 Then
            Dim filteredlist As List(Of CardTransactionModel) = (From m In CardTransactionModels Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim l_response = Await Me.UpdateModelListAsync("CardTransaction", filteredlist).ConfigureAwait(False)
            If l_response.Success Then
                For Each m In filteredlist
                    m.AcceptAllChanges()
                Next
            End If
            Return l_response
        End If
        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Passes every argument unchanged to the inherited GetToSyncAsync under the CardTransaction
    ''' resource name. Offset and Take select the page of records returned.
    ''' </summary>
    Public Async Function GetCardTransactionToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of CardTransactionModel))
        Return Await Me.GetToSyncAsync(Of CardTransactionModel)("CardTransaction", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list, so it gets its own transaction via the list
    ''' upsert.
    ''' </summary>
    Public Async Function UpdateCardTransactionToSyncAsync(RecordInSync As Boolean, CardTransactionModel As CardTransactionModel) As Task(Of ServerReplyContext)
        Return Await Me.UpdateCardTransactionListToSyncAsync(RecordInSync, New List(Of CardTransactionModel) From {CardTransactionModel})
    End Function

    ''' <summary>
    ''' Writes each model to the local table inside one transaction. A keyed SELECT decides, per
    ''' model, between UPDATE and INSERT. The first failing model returns its error at once; leaving
    ''' the Using blocks without Commit rolls back every row already written in this call, so the
    ''' batch is all or nothing.
    ''' </summary>
    Public Async Function UpdateCardTransactionListToSyncAsync(RecordInSync As Boolean, CardTransactionModels As List(Of CardTransactionModel)) As Task(Of ServerReplyContext)
        Dim l_reply As New ServerReplyContext

        Dim l_command As SqliteCommand
        Dim l_updatecommand As SqliteCommand
        Dim l_insertcommand As SqliteCommand

        Dim l_recordexists As Boolean
        Dim Tablename = "tblCardTransaction"

        If Me.UseMasterDatabase Then Tablename = Tablename & "Master"

        Using DBC As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, BeginTransaction(True) starts a deferred transaction, so
            ' the database locks are taken at the first read or write rather than at begin.
            Using l_dbtransaction As SqliteTransaction = DBC.Connection.BeginTransaction(True)
                ' The three commands are built once with the transaction attached and reused for
                ' every model. Their parameters are cleared before each use, so values from the
                ' previous model never carry over.
                l_command = New SqliteCommand($"Select [CardTransaction] from {Tablename} where CardTransaction = @CardTransaction", DBC.Connection, l_dbtransaction)
                l_command.CommandType = System.Data.CommandType.Text

                ' RecordDeleted is not in the SET list, so upserting a row that was soft-deleted
                ' keeps it hidden from the lookups.
                l_updatecommand = New SqliteCommand($"Update {Tablename} Set [CardTransaction] = @CardTransaction,[TransDate] = @TransDate,[TransValue] = @TransValue,[InvoiceTransID] = @InvoiceTransID,[PaymentScheduleLine] = @PaymentScheduleLine,[CardTransRef] = @CardTransRef,[AuthorisationCode] = @AuthorisationCode,[SecurityKey] = @SecurityKey,[CustomerRef] = @CustomerRef,[Last4Digits] = @Last4Digits,[CardType] = @CardType,[Expires] = @Expires,[Status] = @Status,[StatusDetail] = @StatusDetail,[ParentCardTransaction] = @ParentCardTransaction,[RefundedValue] = @RefundedValue,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [CardTransaction]= @CardTransaction", DBC.Connection, l_dbtransaction)
                l_updatecommand.CommandType = System.Data.CommandType.Text

                ' A newly inserted row always starts with RecordDeleted set to 0.
                l_insertcommand = New SqliteCommand($"Insert into {Tablename}([CardTransaction],[TransDate],[TransValue],[InvoiceTransID],[PaymentScheduleLine],[CardTransRef],[AuthorisationCode],[SecurityKey],[CustomerRef],[Last4Digits],[CardType],[Expires],[Status],[StatusDetail],[ParentCardTransaction],[RefundedValue],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@CardTransaction,@TransDate,@TransValue,@InvoiceTransID,@PaymentScheduleLine,@CardTransRef,@AuthorisationCode,@SecurityKey,@CustomerRef,@Last4Digits,@CardType,@Expires,@Status,@StatusDetail,@ParentCardTransaction,@RefundedValue,@ModifiedDateTime,@LastSyncDateTime,0)", DBC.Connection, l_dbtransaction)
                l_insertcommand.CommandType = System.Data.CommandType.Text
                Try
                    For Each m In CardTransactionModels

                        l_recordexists = False
                        l_command.Parameters.Clear()
                        ' Keys are compared as Guid.ToString text, the same form the writes below
                        ' and the lookup predicates use.
                        l_command.Parameters.AddWithValue("@CardTransaction", m.CardTransaction.ToString)

                        Try
                            Using dr As SqliteDataReader = Await l_command.ExecuteReaderAsync
                                ' Only whether a row exists matters. The loop drains the reader,
                                ' which is closed before the update or insert runs on the same
                                ' connection.
                                While dr.Read
                                    l_recordexists = True
                                End While
                            End Using
                        Catch ex As Exception
                            l_reply.Success = False
                            l_reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            l_reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(l_command)
                            Return l_reply
                        End Try

                        If l_recordexists = True Then
                            l_updatecommand.Parameters.Clear()

                            Try
                                l_updatecommand.Parameters.AddWithValue("@CardTransaction", m.CardTransaction.ToString)
                                ' TransDate is converted to local time and stored as year-first
                                ' text to the millisecond. The timestamps below use the same
                                ' fixed-width format, so their text sorts in time order.
                                l_updatecommand.Parameters.AddWithValue("@TransDate", $"{m.TransDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                l_updatecommand.Parameters.AddWithValue("@TransValue", m.TransValue)
                                ' The optional Guid links go through SetSQLiteNullable with a Guid
                                ' hint rather than ToString.
                                l_updatecommand.Parameters.AddWithValue("@InvoiceTransID", CoreFunctions.SetSQLiteNullable(m.InvoiceTransID, "Guid"))
                                l_updatecommand.Parameters.AddWithValue("@PaymentScheduleLine", CoreFunctions.SetSQLiteNullable(m.PaymentScheduleLine, "Guid"))
                                l_updatecommand.Parameters.AddWithValue("@CardTransRef", m.CardTransRef)
                                l_updatecommand.Parameters.AddWithValue("@AuthorisationCode", m.AuthorisationCode)
                                l_updatecommand.Parameters.AddWithValue("@SecurityKey", m.SecurityKey)
                                l_updatecommand.Parameters.AddWithValue("@CustomerRef", m.CustomerRef)
                                l_updatecommand.Parameters.AddWithValue("@Last4Digits", m.Last4Digits)
                                l_updatecommand.Parameters.AddWithValue("@CardType", m.CardType)
                                l_updatecommand.Parameters.AddWithValue("@Expires", m.Expires)
                                l_updatecommand.Parameters.AddWithValue("@Status", m.Status)
                                l_updatecommand.Parameters.AddWithValue("@StatusDetail", m.StatusDetail)
                                l_updatecommand.Parameters.AddWithValue("@ParentCardTransaction", CoreFunctions.SetSQLiteNullable(m.ParentCardTransaction, "Guid"))
                                l_updatecommand.Parameters.AddWithValue("@RefundedValue", m.RefundedValue)
                                ' When RecordInSync is True, the row matches the server:
                                ' ModifiedDateTime is cleared and LastSyncDateTime is stamped with
                                ' the local now. When it is False, the row is a local change:
                                ' ModifiedDateTime is stamped and the model's own LastSyncDateTime
                                ' is kept.
                                If RecordInSync = True Then
                                    l_updatecommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    l_updatecommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    l_updatecommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    ' The model's LastSyncDateTime is formatted as it stands,
                                    ' without the ToLocalTime step that TransDate gets.
                                    l_updatecommand.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await l_updatecommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                l_reply.Success = False
                                l_reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                l_reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(l_updatecommand)
                                Return l_reply
                            End Try
                        Else
                            Try
                                l_insertcommand.Parameters.Clear()
                                l_insertcommand.Parameters.AddWithValue("@CardTransaction", m.CardTransaction.ToString)
                                l_insertcommand.Parameters.AddWithValue("@TransDate", $"{m.TransDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}")
                                l_insertcommand.Parameters.AddWithValue("@TransValue", m.TransValue)
                                l_insertcommand.Parameters.AddWithValue("@InvoiceTransID", CoreFunctions.SetSQLiteNullable(m.InvoiceTransID, "Guid"))
                                l_insertcommand.Parameters.AddWithValue("@PaymentScheduleLine", CoreFunctions.SetSQLiteNullable(m.PaymentScheduleLine, "Guid"))
                                l_insertcommand.Parameters.AddWithValue("@CardTransRef", m.CardTransRef)
                                l_insertcommand.Parameters.AddWithValue("@AuthorisationCode", m.AuthorisationCode)
                                l_insertcommand.Parameters.AddWithValue("@SecurityKey", m.SecurityKey)
                                l_insertcommand.Parameters.AddWithValue("@CustomerRef", m.CustomerRef)
                                l_insertcommand.Parameters.AddWithValue("@Last4Digits", m.Last4Digits)
                                l_insertcommand.Parameters.AddWithValue("@CardType", m.CardType)
                                l_insertcommand.Parameters.AddWithValue("@Expires", m.Expires)
                                l_insertcommand.Parameters.AddWithValue("@Status", m.Status)
                                l_insertcommand.Parameters.AddWithValue("@StatusDetail", m.StatusDetail)
                                l_insertcommand.Parameters.AddWithValue("@ParentCardTransaction", CoreFunctions.SetSQLiteNullable(m.ParentCardTransaction, "Guid"))
                                l_insertcommand.Parameters.AddWithValue("@RefundedValue", m.RefundedValue)

                                ' Uses the same stamping rule as the update branch, so a row's
                                ' sync state doesn't depend on whether it already existed.
                                If RecordInSync = True Then
                                    l_insertcommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    l_insertcommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    l_insertcommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    l_insertcommand.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await l_insertcommand.ExecuteNonQueryAsync
                            Catch ex As Exception
                                l_reply.Success = False
                                l_reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                l_reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(l_insertcommand)
                                Return l_reply
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    l_reply.Success = False
                    l_reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    l_reply.ErrorContext.AdditionalInformation = "Connection String : " & DBC.Connection.ConnectionString
                    Return l_reply
                End Try
                ' Reached only after every model was written, and commits the whole batch at once.
                l_dbtransaction.Commit()
            End Using
        End Using

        Return l_reply
    End Function

    ''' <summary>
    ''' When RecordInSync is True, the row is removed outright. When it is False, only RecordDeleted
    ''' is set to 1; every lookup here filters that flag out, but the row stays in the table. A key
    ''' with no matching row affects nothing and raises no error.
    ''' </summary>
    Public Async Function DeleteCardTransactionToSyncAsync(RecordInSync As Boolean, CardTransaction As Guid) As Task(Of ServerReplyContext)
        Dim l_reply As New ServerReplyContext

        Dim Tablename = "tblCardTransaction"

        If Me.UseMasterDatabase Then Tablename = Tablename & "Master"

        Using DBC As New DatabaseConnection
            ' The single statement runs inside its own transaction, committed below.
            Using l_dbtransaction As SqliteTransaction = DBC.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using l_command As New SqliteCommand($"Delete from {Tablename} where [CardTransaction] = @CardTransaction", DBC.Connection, l_dbtransaction)
                        l_command.CommandType = System.Data.CommandType.Text
                        Try
                            l_command.Parameters.AddWithValue("@CardTransaction", CardTransaction.ToString)
                            Await l_command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            l_reply.Success = False
                            l_reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            l_reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(l_command)
                        End Try
                    End Using
                Else
                    Using l_updatecommand As New SqliteCommand($"Update {Tablename} Set RecordDeleted = 1 where [CardTransaction] = @CardTransaction", DBC.Connection, l_dbtransaction)
                        l_updatecommand.CommandType = System.Data.CommandType.Text
                        Try
                            l_updatecommand.Parameters.AddWithValue("@CardTransaction", CardTransaction.ToString)
                            Await l_updatecommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            l_reply.Success = False
                            l_reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            l_reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(l_updatecommand)
                        End Try
                    End Using
                End If
                l_dbtransaction.Commit()
            End Using
        End Using

        Return l_reply
    End Function

    Public Async Function DeleteCardTransactionListToSyncAsync(RecordInSync As Boolean, syncCardTransactionGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim l_reply As New ServerReplyContext

        Dim Tablename = "tblCardTransaction"

        If Me.UseMasterDatabase Then Tablename = Tablename & "Master"

        ' Builds a quoted, comma-separated list for the IN clause. For example, two keys a and b
        ' give 'a','b', and one key gives 'a'.
        Dim l_guids = ""
        For Each rc In syncCardTransactionGuids
            If l_guids <> "" Then l_guids &= ","
            l_guids &= "'" & rc.ToString & "'"
        Next

        Using DBC As New DatabaseConnection
            Using l_dbtransaction As SqliteTransaction = DBC.Connection.BeginTransaction(True)
                ' Applies the same hard-delete or RecordDeleted rule as the single-key delete, to
                ' all listed keys in one statement.
                If RecordInSync = True Then
                    Using l_command As New SqliteCommand($"Delete from {Tablename} where [CardTransaction] In ({l_guids})", DBC.Connection, l_dbtransaction)
                        l_command.CommandType = System.Data.CommandType.Text
                        Try
                            Await l_command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            l_reply.Success = False
                            l_reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            l_reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(l_command)
                        End Try
                    End Using
                Else
                    Using l_updatecommand As New SqliteCommand($"Update {Tablename} Set RecordDeleted = 1 where [CardTransaction] In ({l_guids})", DBC.Connection, l_dbtransaction)
                        l_updatecommand.CommandType = System.Data.CommandType.Text
                        Try
                            Await l_updatecommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            l_reply.Success = False
                            l_reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            l_reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(l_updatecommand)
                        End Try
                    End Using
                End If
                l_dbtransaction.Commit()
            End Using
        End Using

        Return l_reply
    End Function

    ''' <summary>
    ''' Predicate is raw SQL wrapped in parentheses ahead of the RecordDeleted filter, so an OR
    ''' inside it can't bring deleted rows back. The wrappers below pass predicates with columns
    ''' qualified by the table name.
    ''' </summary>
    Public Async Function CardTransactionLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKCardTransactionModel))
        Dim l_reply As New ServerLKModelListReplyContext(Of LKCardTransactionModel)
        Dim l_list As New List(Of LKCardTransactionModel)

        Dim l_cmdText = $""
        Dim l_orderbysql As String

        'Execute Command
        Dim Tablename = "tblCardTransaction"

        If Me.UseMasterDatabase Then Tablename = Tablename & "Master"

        l_cmdText = $""
        ' Uses the inherited sort order when it returns text. Otherwise it falls back to the
        ' default ascending order on TransDate.
        l_orderbysql = Me.GetLookupListSortOrder
        If l_orderbysql = "" Then l_orderbysql = "order by " & Tablename & ".TransDate"

        l_cmdText = Me.LookupSQL
        If Predicate = "" Then
            ' With no predicate on the master table this gives: Select * from
            ' tblCardTransactionMaster where tblCardTransactionMaster.RecordDeleted = 0 order by
            ' tblCardTransactionMaster.TransDate.
            l_cmdText &= $" where {Tablename}.RecordDeleted = 0 " & l_orderbysql
        Else
            l_cmdText &= $" where ({Predicate}) and {Tablename}.RecordDeleted = 0 " & l_orderbysql
        End If
        Using DBC As New DatabaseConnection
            Using l_command As New SqliteCommand(l_cmdText, DBC.Connection)
                Try
                    l_command.CommandType = System.Data.CommandType.Text
                    Using dr As SqliteDataReader = Await l_command.ExecuteReaderAsync
                        While dr.Read()
                            ' Each row is mapped by ReadLookup. A mapping failure is caught below
                            ' and returned with the command's SQL text.
                            l_list.Add(ReadLookup(dr))
                        End While
                    End Using
                    ' An empty result is still returned through this path, with an empty list.
                    l_reply.ModelList = l_list
                    Return l_reply
                Catch ex As Exception
                    l_reply.Success = False
                    l_reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    l_reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(l_command)
                    Return l_reply
                End Try
            End Using
        End Using
        Return l_reply
    End Function
    ''' <summary>
    ''' Reuses the list lookup with a key predicate. Model is Nothing when no non-deleted row
    ''' matches, and a failed lookup's error is copied across with SetError.
    ''' </summary>
    Public Async Function CardTransactionLookupItemAsync(CardTransaction As Guid) As Task(Of ServerLKModelReplyContext(Of LKCardTransactionModel))
        Dim l_reply As New ServerLKModelReplyContext(Of LKCardTransactionModel)

        Dim Tablename = If(Me.UseMasterDatabase, "tblCardTransactionMaster", "tblCardTransaction")
        ' String.Format writes the Guid in its default lower-case hyphenated form, the same text
        ' the sync methods store, so the equality matches.
        Dim l_list = Await CardTransactionLookupAsync(String.Format($"{Tablename}.CardTransaction = '{{0}}'", CardTransaction))

        If l_list.Success Then
            l_reply.Model = l_list.ModelList.FirstOrDefault
        Else
            l_reply.SetError(l_list.ErrorContext)
        End If
        Return l_reply
    End Function
    ''' <summary>
    ''' Returns every non-deleted row whose parent link equals the given key, sorted like any other
    ''' lookup.
    ''' </summary>
    Public Async Function CardTransactionLookupByParentCardTransactionAsync(ParentCardTransaction As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCardTransactionModel))
        Dim Tablename = If(Me.UseMasterDatabase, "tblCardTransactionMaster", "tblCardTransaction")
        ' Here the table name is a format argument rather than interpolated, which yields the same
        ' qualified column.
        Dim l_list = Await CardTransactionLookupAsync(String.Format($"{{0}}.ParentCardTransaction = '{{1}}'", Tablename, ParentCardTransaction))

        Return l_list
    End Function
    ''' <summary>
    ''' Returns the non-deleted rows linked to one invoice transaction, built the same way as the
    ''' parent lookup.
    ''' </summary>
    Public Async Function CardTransactionLookupByInvoiceTransIDAsync(InvoiceTransID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCardTransactionModel))
        Dim Tablename = If(Me.UseMasterDatabase, "tblCardTransactionMaster", "tblCardTransaction")
        Dim l_list = Await CardTransactionLookupAsync(String.Format($"{{0}}.InvoiceTransID = '{{1}}'", Tablename, InvoiceTransID))

        Return l_list
    End Function
    ''' <summary>
    ''' Returns the non-deleted rows linked to one payment schedule line, built the same way as the
    ''' parent lookup.
    ''' </summary>
    Public Async Function CardTransactionLookupByPaymentScheduleLineAsync(PaymentScheduleLine As Guid) As Task(Of ServerLKModelListReplyContext(Of LKCardTransactionModel))
        Dim Tablename = If(Me.UseMasterDatabase, "tblCardTransactionMaster", "tblCardTransaction")
        Dim l_list = Await CardTransactionLookupAsync(String.Format($"{{0}}.PaymentScheduleLine = '{{1}}'", Tablename, PaymentScheduleLine))

        Return l_list
    End Function

    ''' <summary>
    ''' With the defaults the suffix is IncludeArchive=False&amp;Offset=0&amp;Take=10000, since
    ''' String.Format writes a Boolean as True or False.
    ''' </summary>
    Public Async Function GetCardTransactionModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of CardTransactionModel))
        Dim l_urlsuffixstring = String.Format($"IncludeArchive={{0}}&Offset={{1}}&Take={{2}}", IncludeArchive, Offset, Take)
        Return Await Me.GetModelListAsync(Of CardTransactionModel)("CardTransaction/GetCardTransactionModelList", l_urlsuffixstring).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one model by key from the server's CardTransaction resource. It doesn't read the
    ''' local SQLite table, unlike the Lookup methods.
    ''' </summary>
    Public Async Function GetCardTransactionModelAsync(CardTransaction As Guid) As Task(Of ServerModelReplyContext(Of CardTransactionModel))
        Dim l_urlsuffixstring = String.Format($"CardTransaction={{0}}", CardTransaction)
        Return Await Me.GetModelAsync(Of CardTransactionModel)("CardTransaction", l_urlsuffixstring).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Each of these three server queries passes one Guid, in its default text form, as a named
    ''' query value to its own endpoint.
    ''' </summary>
    Public Async Function GetCardTransactionModelListByParentCardTransactionAsync(ParentCardTransaction As Guid) As Task(Of ServerModelListReplyContext(Of CardTransactionModel))
        Dim l_urlsuffixstring = String.Format($"ParentCardTransaction={{0}}", ParentCardTransaction)
        Return Await Me.GetModelListAsync(Of CardTransactionModel)("CardTransaction/GetCardTransactionModelListByParentCardTransaction", l_urlsuffixstring).ConfigureAwait(False)
    End Function
    Public Async Function GetCardTransactionModelListByInvoiceTransIDAsync(InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of CardTransactionModel))
        Dim l_urlsuffixstring = String.Format($"InvoiceTransID={{0}}", InvoiceTransID)
        Return Await Me.GetModelListAsync(Of CardTransactionModel)("CardTransaction/GetCardTransactionModelListByInvoiceTransID", l_urlsuffixstring).ConfigureAwait(False)
    End Function
    Public Async Function GetCardTransactionModelListByPaymentScheduleLineAsync(PaymentScheduleLine As Guid) As Task(Of ServerModelListReplyContext(Of CardTransactionModel))
        Dim l_urlsuffixstring = String.Format($"PaymentScheduleLine={{0}}", PaymentScheduleLine)
        Return Await Me.GetModelListAsync(Of CardTransactionModel)("CardTransaction/GetCardTransactionModelListByPaymentScheduleLine", l_urlsuffixstring).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends one model whatever its change flags, and resets its change tracking only when the
    ''' server reports success, so a failed send can be retried with the same state.
    ''' </summary>
    Public Async Function UpdateCardTransactionModelAsync(CardTransactionModel As CardTransactionModel) As Task(Of ServerReplyContext)
        Dim l_response = Await Me.UpdateModelAsync("CardTransaction", CardTransactionModel).ConfigureAwait(False)
        If l_response.Success Then
            CardTransactionModel.AcceptAllChanges()
        End If
        Return l_response
    End Function

End Class
