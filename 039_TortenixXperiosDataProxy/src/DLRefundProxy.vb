' Keeps refund records in a local SQLite table and passes server-side reads and writes to the base
' proxy's HTTP helpers. The table is tblDLRefund, or tblDLRefundMaster when UseMasterDatabase is
' True, and every local method works out that name the same way. ValidateLocalTable makes sure the
' table exists at model version 1, dropping and recreating it when needed. The local write and
' lookup methods below rely on that table being present. The sync methods write batches inside one
' SQLite transaction, and the lookup methods build one SELECT from LookupSQL plus a predicate, a
' RecordDeleted = 0 filter and a sort, mapping each row through ReadLookup. The server methods
' only assemble a route and a query string for the base class.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' UseMasterDatabase, UseUnauthorisedAPIService and APIKey are base-class members; the constructors
''' only set them and take no other action.
''' </summary>
Public Class DLRefundProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Leaves every base-class setting at its default, so the local methods use tblDLRefund unless
    ''' UseMasterDatabase is set later.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, while the Boolean-only overload below
    ''' defaults it to False, so which constructor a caller picks changes the service used when the
    ''' flag is omitted.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Does not set APIKey, which keeps whatever value the base class gives it.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "Local Database Versions"

    ''' <summary>
    ''' Returns ReplyObject True when the table already existed at the expected version. It returns
    ''' False when the table had to be created or recreated, and Success False with an ErrorContext
    ''' when any step fails. For example, a stored version of 0 with the table present leads to a
    ''' drop, then the create statements, then ReplyObject False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim ReplyObjects As New ServerObjectReplyContext(Of Boolean)
        ReplyObjects.ReplyObject = True ' Set true because everythings ok until proven false

        ' Each local method uses the Master suffix to keep the node copy and the master copy of
        ' the data in separate tables within the same database.
        Dim tableName As String = "tblDLRefund"
        If UseMasterDatabase = True Then
            tableName = tableName & "Master"
        End If
        ' One connection serves the version read, the existence check, the drop and the create,
        ' and the Using closes it on every return path.
        Using DBS As New DatabaseConnection

            '   Get current Table Version from Database
            Dim ModelVersionSQL As Integer = 1
            ' The version stored for this table name is compared below with ModelVersionSQL, which
            ' is fixed at 1; raising that number forces every existing local table to be rebuilt.
            Dim ModelVersionDB As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, DBS.Connection)
            If ModelVersionDB.Success = False Then
                ' Copies the failure details into a Boolean reply with False, since the caller
                ' expects ServerObjectReplyContext(Of Boolean) rather than the Integer context.
                ReplyObjects = ModelVersionDB.AsServerObjectReplyContext(Of Boolean)(False)
                Return ReplyObjects
            End If


            ' The existence reply already has the method's return type, so on failure it is
            ' returned unchanged.
            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, DBS.Connection)
            If TableExists.Success = False Then
                Return TableExists
            End If

            '   Create the table
            '       if the create does not match the version
            '       if the table does not exist
            If ModelVersionDB.ReplyObject <> ModelVersionSQL OrElse TableExists.ReplyObject = False Then
                Dim commandArray As List(Of String)
                '   Drop table if it exists
                If TableExists.ReplyObject = True Then
                    ' The old table is dropped first so that the create statements meet no
                    ' leftover table of an older shape; its rows are lost and will need to be
                    ' synced in again.
                    Dim dropRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", DBS.Connection)
                    If dropRC.Success = False Then
                        ReplyObjects.Success = False
                        ReplyObjects.ErrorContext = dropRC.ErrorContext
                        Return ReplyObjects
                    End If
                End If

                '   Create replacement table
                commandArray = DLRefundModel.GetCreateSQLite(UseMasterDatabase)
                ' The statements from DLRefundModel.GetCreateSQLite run in list order and stop at
                ' the first failure. No transaction wraps them, so statements that already ran
                ' stay applied.
                For Each commandText In commandArray
                    Dim createRC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(commandText, DBS.Connection)
                    If createRC.Success = False Then
                        ReplyObjects.Success = False
                        ReplyObjects.ErrorContext = createRC.ErrorContext
                        Return ReplyObjects
                    End If
                Next

                '   Myobject was true to prove it wrong.... it wasn't wrong when it got 
                '   created. 
                ReplyObjects.ReplyObject = False
            End If

        End Using

        ' Also reached without any change when the version matches and the table exists, in which
        ' case ReplyObject is still True.
        Return ReplyObjects
    End Function
        
    '   Most of this section is to support filling an array of lookup objects
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKDLRefundModel
        ' Maps one reader row to a lookup model. The GUID columns are stored as text, so
        ' Guid.Parse turns them back and throws on text that is not a GUID. AuthorisedDate and
        ' AuthorisedBy go through ReadSQLiteNullable because they may hold DBNull. The caller's
        ' catch handles any exception raised here.
        Dim modelObject As New LKDLRefundModel
        modelObject.TransID = Guid.Parse(sdr("TransID"))
        modelObject.TransNo = sdr("TransNo")
        modelObject.TransDate = sdr("TransDate")
        modelObject.TransValue = sdr("TransValue")
        modelObject.Narrative = sdr("Narrative")
        modelObject.Debtor = Guid.Parse(sdr("Debtor"))
        modelObject.InvoiceTransID = Guid.Parse(sdr("InvoiceTransID"))
        modelObject.Status = sdr("Status")
        modelObject.CreatedBy = Guid.Parse(sdr("CreatedBy"))
        modelObject.AuthorisedDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("AuthorisedDate"), "DateTime")
        modelObject.AuthorisedBy = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AuthorisedBy"), "Guid")

        Return modelObject
    End Function

    ''' <summary>
    ''' Returns the SELECT with no WHERE or ORDER BY, because DLRefundLookupAsync appends both; with
    ''' the master flag it yields "Select * from tblDLRefundMaster".
    ''' </summary>
    Function LookupSQL() As String
        Dim schemaName As String = "tblDLRefund"

        If UseMasterDatabase = True Then
            schemaName = schemaName & "Master"
        End If

        Return "Select * from " & schemaName & ""
    End Function

#End Region 'Local Database Versions

#Region "Server To Client Updates"


    ''' <summary>
    ''' Sends only the models flagged as added, modified or deleted. An empty input list returns a
    ''' default ServerReplyContext without contacting the server, and a Nothing list throws on
    ''' Count.
    ''' </summary>
    Public Async Function UpdateDLRefundModelListAsync(DLRefundModels As List(Of DLRefundModel)) As Task(Of ServerReplyContext)
        If DLRefundModels.Count <= 0 Then
            Return New ServerReplyContext
        End If

        ' Or evaluates both flags, which is harmless here. If none of the models changed, the
        ' filtered list is empty and is still sent.
        Dim changedModels As List(Of DLRefundModel) = DLRefundModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
        ' The base class's UpdateModelListAsync performs the request under the "DLRefund" route;
        ' ConfigureAwait(False) means the code after the await does not return to the caller's
        ' context.
        Dim result As ServerReplyContext = Await UpdateModelListAsync(Of DLRefundModel)("DLRefund", changedModels).ConfigureAwait(False)
        ' Change flags are cleared only on success, so after a failure the same models are still
        ' picked up by the filter on the next call. For example, with 3 models of which 1 is
        ' modified, only that 1 is sent and only that 1 is accepted.
        If result.Success = True Then
            For Each model In changedModels
                model.AcceptAllChanges()
            Next
        End If

        Return result
    End Function

#End Region 'Server To Client Updates

#Region "Client To Server Updates"

    ''' <summary>
    ''' Pages through the records changed since LastSyncDateTime by forwarding Offset and Take,
    ''' along with the customer, owner and split mode, to the base class's GetToSyncAsync under the
    ''' "DLRefund" route.
    ''' </summary>
    Public Async Function GetDLRefundToSyncAsync(LastSyncDateTime As Date,
                                                 Offset As Integer,
                                                 Take As Integer,
                                                 CustomerID As Guid,
                                                 Owner As Guid,
                                                 SyncSplitMode As DataEnums.SyncSplitModeEnum
                                                 ) As Task(Of ServerLKModelListReplyContext(Of DLRefundModel))

        Return Await GetToSyncAsync(Of DLRefundModel)("DLRefund", LastSyncDateTime, Offset, Take,
                                                     CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function


    ''' <summary>
    ''' Wraps the single model in a one-item list so that one record and a batch follow the same
    ''' transaction and upsert path.
    ''' </summary>
    Public Async Function UpdateDLRefundToSyncAsync(RecordInSync As Boolean, DLRefundModel As DLRefundModel) As Task(Of ServerReplyContext)
        Return Await UpdateDLRefundListToSyncAsync(RecordInSync, New List(Of DLRefundModel) From {DLRefundModel})
    End Function

    ''' <summary>
    ''' Upserts each model by TransID inside one transaction. Every row is checked for existence and
    ''' then updated or inserted, and the batch commits only if all rows succeed. Any failure
    ''' returns early without Commit, so disposing the uncommitted SqliteTransaction rolls back the
    ''' rows already written in this call.
    ''' </summary>
    Public Async Function UpdateDLRefundListToSyncAsync(RecordInSync As Boolean, DLRefundModels As List(Of DLRefundModel)) As Task(Of ServerReplyContext)
        Dim replyObject As New ServerReplyContext

        Dim tableName As String = "tblDLRefund"
        If UseMasterDatabase = True Then
            tableName = tableName & "Master"
        End If

        Using dbs As New DatabaseConnection
            ' The True argument requests a deferred SQLite transaction. All three commands below
            ' are bound to it, because Microsoft.Data.Sqlite requires commands on a connection
            ' with an open transaction to use that transaction.
            Using tran As SqliteTransaction = dbs.Connection.BeginTransaction(True)

                '   Prepare existence check
                Dim command_ChkExists As New SqliteCommand("Select [TransID] from " & tableName & " where TransID = @TransID", dbs.Connection, tran)
                ' The existence, update and insert commands are each built once and reused for
                ' every model, with only their parameters replaced per row.
                command_ChkExists.CommandType = CommandType.Text

                '   Prepare Set Command
                Dim command_Update As New SqliteCommand("Update " & tableName & " Set " _
                                                         & "[TransID] = @TransID," _
                                                            & "[TransNo] = @TransNo," _
                                                            & "[TransDate] = @TransDate," _
                                                            & "[TransValue] = @TransValue," _
                                                            & "[Narrative] = @Narrative," _
                                                            & "[Debtor] = @Debtor," _
                                                            & "[InvoiceTransID] = @InvoiceTransID," _
                                                            & "[Status] = @Status," _
                                                            & "[CreatedBy] = @CreatedBy," _
                                                            & "[AuthorisedDate] = @AuthorisedDate," _
                                                            & "[AuthorisedBy] = @AuthorisedBy," _
                                                         & "[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TransID]= @TransID",
                                                   dbs.Connection, tran)
                ' The UPDATE never touches RecordDeleted, so a row that was soft-deleted stays
                ' deleted even when its other fields are refreshed from the model.
                command_Update.CommandType = CommandType.Text

                ' The INSERT writes RecordDeleted as the literal 0, so a newly added row always
                ' shows up in the lookups, which filter on RecordDeleted = 0.
                Dim command_Insert As New SqliteCommand("Insert into " & tableName & "(" _
                                                                & "[TransID]," _
                                                                & "[TransNo]," _
                                                                & "[TransDate]," _
                                                                & "[TransValue]," _
                                                                & "[Narrative]," _
                                                                & "[Debtor]," _
                                                                & "[InvoiceTransID]," _
                                                                & "[Status]," _
                                                                & "[CreatedBy]," _
                                                                & "[AuthorisedDate]," _
                                                                & "[AuthorisedBy]," _
                                                                & "[ModifiedDateTime]," _
                                                                & "[LastSyncDateTime]," _
                                                                & "[RecordDeleted]" _
                                                            & ") values (@TransID,@TransNo,@TransDate,@TransValue,@Narrative,@Debtor,@InvoiceTransID,@Status,@CreatedBy,@AuthorisedDate,@AuthorisedBy,@ModifiedDateTime,@LastSyncDateTime,0)",
                                                   dbs.Connection, tran)

                command_Insert.CommandType = CommandType.Text

                Try
                    For Each modelObject In DLRefundModels
                        Dim IsExisting As Boolean = False

                        ' The parameters are cleared because the command is reused; adding
                        ' @TransID again without clearing would leave duplicate parameters from
                        ' the previous model.
                        command_ChkExists.Parameters.Clear()
                        ' The GUID is bound as its string form, which matches how ReadLookup
                        ' parses the TransID column back.
                        command_ChkExists.Parameters.AddWithValue("@TransID", modelObject.TransID.ToString)

                        Try
                            ' Any returned row marks the record as existing, so the choice below
                            ' is between UPDATE and INSERT rather than relying on a constraint
                            ' error.
                            Dim readerObject As SqliteDataReader = Await command_ChkExists.ExecuteReaderAsync
                            Using readerObject
                                While readerObject.Read
                                    IsExisting = True
                                End While
                            End Using


                        Catch ex As Exception
                            replyObject.Success = False
                            ' DocumentSQLiteCommand attaches the command's text and parameters to
                            ' the error, so the failing statement can be identified; the return
                            ' skips Commit.
                            replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command_ChkExists)
                            Return replyObject
                        End Try

                        ' When the record already exists, it is overwritten with every field from
                        ' the model.
                        If IsExisting = True Then
                            '   Update Existing Record
                            command_Update.Parameters.Clear()
                            Try
                                command_Update.Parameters.AddWithValue("@TransID", modelObject.TransID.ToString)
                                command_Update.Parameters.AddWithValue("@TransNo", modelObject.TransNo)
                                ' ToLocalTime leaves a Local value unchanged and treats an
                                ' Unspecified value as UTC, converting it. The format string gives
                                ' millisecond text whose string order matches time order.
                                command_Update.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", modelObject.TransDate.ToLocalTime))
                                command_Update.Parameters.AddWithValue("@TransValue", modelObject.TransValue)
                                command_Update.Parameters.AddWithValue("@Narrative", modelObject.Narrative)
                                command_Update.Parameters.AddWithValue("@Debtor", modelObject.Debtor.ToString)
                                command_Update.Parameters.AddWithValue("@InvoiceTransID", modelObject.InvoiceTransID.ToString)
                                command_Update.Parameters.AddWithValue("@Status", modelObject.Status)
                                command_Update.Parameters.AddWithValue("@CreatedBy", modelObject.CreatedBy.ToString)
                                ' The two nullable fields go through SetSQLiteNullable so that an
                                ' empty value is written as a database null rather than a default
                                ' date or GUID.
                                command_Update.Parameters.AddWithValue("@AuthorisedDate", CoreFunctions.SetSQLiteNullable(modelObject.AuthorisedDate, "DateTime"))
                                command_Update.Parameters.AddWithValue("@AuthorisedBy", CoreFunctions.SetSQLiteNullable(modelObject.AuthorisedBy, "Guid"))

                                ' For a record already in sync, ModifiedDateTime is cleared and
                                ' the sync time is set to now. Otherwise the local modification
                                ' time is set to now and the model's own LastSyncDateTime is kept,
                                ' formatted without the ToLocalTime conversion applied to
                                ' TransDate.
                                If RecordInSync = True Then
                                    '   Master record being inserted into node
                                    command_Update.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    command_Update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    '   Node Record being updated to master
                                    command_Update.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    command_Update.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", modelObject.LastSyncDateTime))
                                End If

                                ' Affecting zero rows raises no error here, because the existence
                                ' check above has already picked this branch.
                                Await command_Update.ExecuteNonQueryAsync
                            Catch ex As Exception
                                replyObject.Success = False
                                replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command_Update)
                                Return replyObject
                            End Try
                        Else
                            '   Insert new record
                            Try
                                ' The insert binds the same values as the update, so both paths
                                ' store identical text formats for each column.
                                command_Insert.Parameters.Clear()
                                command_Insert.Parameters.AddWithValue("@TransID", modelObject.TransID.ToString)
                                command_Insert.Parameters.AddWithValue("@TransNo", modelObject.TransNo)
                                command_Insert.Parameters.AddWithValue("@TransDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", modelObject.TransDate.ToLocalTime))
                                command_Insert.Parameters.AddWithValue("@TransValue", modelObject.TransValue)
                                command_Insert.Parameters.AddWithValue("@Narrative", modelObject.Narrative)
                                command_Insert.Parameters.AddWithValue("@Debtor", modelObject.Debtor.ToString)
                                command_Insert.Parameters.AddWithValue("@InvoiceTransID", modelObject.InvoiceTransID.ToString)
                                command_Insert.Parameters.AddWithValue("@Status", modelObject.Status)
                                command_Insert.Parameters.AddWithValue("@CreatedBy", modelObject.CreatedBy.ToString)
                                command_Insert.Parameters.AddWithValue("@AuthorisedDate", CoreFunctions.SetSQLiteNullable(modelObject.AuthorisedDate, "DateTime"))
                                command_Insert.Parameters.AddWithValue("@AuthorisedBy", CoreFunctions.SetSQLiteNullable(modelObject.AuthorisedBy, "Guid"))
                                If RecordInSync = True Then
                                    '   Master record being inserted into node
                                    command_Insert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    command_Insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    '   Node Record being updated to master
                                    command_Insert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    command_Insert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", modelObject.LastSyncDateTime))
                                End If

                                ' An insert that breaks a table constraint throws into the catch
                                ' below, and the whole batch rolls back.
                                Await command_Insert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                replyObject.Success = False
                                replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                                replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command_Insert)
                                Return replyObject
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches anything thrown outside the per-row handlers, such as a failure
                    ' while iterating the list, and records the connection string rather than a
                    ' command.
                    replyObject.Success = False
                    replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    replyObject.ErrorContext.AdditionalInformation = "Connection String : " & dbs.Connection.ConnectionString
                    Return replyObject
                End Try

                ' Reached only when every model succeeded. An empty list also commits and returns
                ' a default success reply.
                tran.Commit()

            End Using
        End Using

        Return replyObject
    End Function

    ''' <summary>
    ''' A record in sync is physically removed, while any other record is soft-deleted by setting
    ''' RecordDeleted = 1, which the lookup methods exclude. A TransID that matches no row affects
    ''' nothing and still reports success.
    ''' </summary>
    Public Async Function DeleteDLRefundToSyncAsync(RecordInSync As Boolean, TransID As Guid) As Task(Of ServerReplyContext)
        Dim replyObject As New ServerReplyContext

        Dim tableName As String = "tblDLRefund"
        If UseMasterDatabase = True Then
            tableName = tableName & "Master"
        End If

        Using dbs As New DatabaseConnection
            Using tran As SqliteTransaction = dbs.Connection.BeginTransaction(True)

                ' Both branches record an error in replyObject but fall through instead of
                ' returning, so the caller sees Success False.
                If RecordInSync = True Then
                    Using command_Insert As New SqliteCommand("Delete from " & tableName & " where [TransID] = @TransID", dbs.Connection, tran)
                        command_Insert.CommandType = CommandType.Text

                        Try
                            command_Insert.Parameters.AddWithValue("@TransID", TransID.ToString)
                            Await command_Insert.ExecuteNonQueryAsync
                        Catch ex As Exception
                            replyObject.Success = False
                            replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command_Insert)
                        End Try
                    End Using
                Else
                    Using command_Insert As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [TransID] = @TransID", dbs.Connection, tran)
                        command_Insert.CommandType = CommandType.Text

                        Try
                            command_Insert.Parameters.AddWithValue("@TransID", TransID.ToString)
                            Await command_Insert.ExecuteNonQueryAsync
                        Catch ex As Exception
                            replyObject.Success = False
                            replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command_Insert)
                        End Try
                    End Using
                End If
                ' Commit runs even after a caught error. That is harmless here because the failed
                ' statement is the only one in the transaction.
                tran.Commit()

            End Using
        End Using

        Return replyObject
    End Function


    ''' <summary>
    ''' Same hard-versus-soft delete rule as the single-record version, applied to many TransIDs in
    ''' one statement. Each GUID is written into an IN list as a quoted literal instead of a
    ''' parameter.
    ''' </summary>
    Public Async Function DeleteDLRefundListToSyncAsync(RecordInSync As Boolean, syncTransIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim replyObject As New ServerReplyContext

        Dim tableName As String = "tblDLRefund"
        If UseMasterDatabase = True Then
            tableName = tableName & "Master"
        End If

        Dim syncTransIDs As String = ""
        ' Builds a comma-separated list: two GUIDs g1 and g2 give 'g1','g2'. Guid.ToString yields
        ' only hex digits and hyphens, so the quotes always enclose a complete value.
        For Each modelObject In syncTransIDGuids
            If syncTransIDs <> "" Then
                syncTransIDs = syncTransIDs & ","
            End If
            syncTransIDs = syncTransIDs & "'" & modelObject.ToString & "'"
        Next

        Using dbs As New DatabaseConnection
            Using tran As SqliteTransaction = dbs.Connection.BeginTransaction(True)

                If RecordInSync = True Then
                    ' One statement covers every ID, so either all matching rows are affected or
                    ' the statement fails as a whole.
                    Using command_Insert As New SqliteCommand("Delete from " & tableName & " where [TransID] In (" & syncTransIDs & ")", dbs.Connection, tran)
                        command_Insert.CommandType = CommandType.Text
                        Try
                            Await command_Insert.ExecuteNonQueryAsync
                        Catch ex As Exception
                            replyObject.Success = False
                            replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command_Insert)
                        End Try
                    End Using
                Else
                    ' The soft delete only sets the flag; the rows stay in the table with all
                    ' their other fields unchanged.
                    Using command_Insert As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [TransID] In (" & syncTransIDs & ")", dbs.Connection, tran)
                        command_Insert.CommandType = CommandType.Text

                        Try
                            Await command_Insert.ExecuteNonQueryAsync
                        Catch ex As Exception
                            replyObject.Success = False
                            replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command_Insert)
                        End Try
                    End Using
                End If
                tran.Commit()

            End Using
        End Using

        Return replyObject
    End Function

#End Region 'Client To Server Updates


#Region "Local Lookups"

    ''' <summary>
    ''' Runs the lookup SELECT and returns all rows that are not soft-deleted, optionally narrowed
    ''' by Predicate, which is raw SQL text. For example, the predicate tblDLRefund.Debtor = 'x'
    ''' gives: Select * from tblDLRefund where (tblDLRefund.Debtor = 'x') and
    ''' tblDLRefund.RecordDeleted = 0 order by tblDLRefund.TransNo.
    ''' </summary>
    Public Async Function DLRefundLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDLRefundModel))

        '   Prepare sql text with local lookup function
        Dim replyObject As New ServerLKModelListReplyContext(Of LKDLRefundModel)
        ' Rows are collected in a local list and handed to the reply only after every row has been
        ' read.
        Dim modelList As New List(Of LKDLRefundModel)

        Dim tableName As String = "tblDLRefund"
        If UseMasterDatabase = True Then
            tableName = tableName & "Master"
        End If


        '   Setup Sort Order
        Dim sortOrder As String = ""
        ' A sort order supplied by the base class must include its own "order by" keyword, since
        ' it is appended exactly like the fallback below.
        sortOrder = GetLookupListSortOrder()
        If sortOrder = "" Then
            sortOrder = "order by " & tableName & ".TransNo"
        End If


        '   Get the Lookup SQL
        Dim commandText As String = LookupSQL()

        '   Add the predicate
        If Predicate = "" Then
            ' The deletion filter is qualified with the table name so it stays unambiguous if the
            ' lookup SQL ever joins other tables.
            commandText &= " where " & tableName & ".RecordDeleted = 0 " _
                                     & sortOrder
        Else
            ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass the
            ' RecordDeleted = 0 condition.
            commandText &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " _
                                      & sortOrder
        End If

        '   Read into list context
        Using DBS As New DatabaseConnection

            ' This is a read-only query, so it runs without a transaction.
            Using Command As New SqliteCommand(commandText, DBS.Connection)
                Dim Reader As SqliteDataReader

                Try
                    Command.CommandType = CommandType.Text
                    Reader = Await Command.ExecuteReaderAsync
                    Using Reader
                        While Reader.Read
                            ' ReadLookup throws on a bad GUID or a bad conversion; the catch then
                            ' returns an error, and the rows read so far are discarded with the
                            ' local list.
                            modelList.Add(ReadLookup(Reader))
                        End While
                    End Using
                    ' On failure this line is never reached, so ModelList keeps whatever default
                    ' the reply context gives it.
                    replyObject.ModelList = modelList

                Catch ex As Exception
                    replyObject.Success = False
                    replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                    Return replyObject
                End Try
            End Using

        End Using

        Return replyObject

    End Function

    ''' <summary>
    ''' Reuses the list lookup with a TransID predicate and returns the first match. When no row
    ''' matches, Model is Nothing and Success stays True, so callers must check Model as well as
    ''' Success.
    ''' </summary>
    Public Async Function DLRefundLookupItemAsync(TransID As Guid) As Task(Of ServerLKModelReplyContext(Of LKDLRefundModel))
        Dim replyObject As New ServerLKModelReplyContext(Of LKDLRefundModel)

        ' The table name is worked out again here because the predicate has to name the same table
        ' that LookupSQL selects from.
        Dim tableName As String = If(UseMasterDatabase = True, "tblDLRefundMaster", "tblDLRefund")
        Dim replyList As ServerLKModelListReplyContext(Of LKDLRefundModel) = Await DLRefundLookupAsync(String.Format(tableName & ".TransID = '{0}'", TransID))

        If replyList.Success = True Then
            replyObject.Model = replyList.ModelList.FirstOrDefault
        Else
            ' The list reply's ErrorContext is copied into the single-item reply so the caller
            ' still receives the failure details.
            replyObject.SetError(replyList.ErrorContext, "")
        End If

        Return replyObject
    End Function

    ''' <summary>
    ''' The GUID is written into the predicate in its default hyphenated form, which matches the
    ''' text that the sync methods store in the Debtor column.
    ''' </summary>
    Public Async Function DLRefundLookupByDebtorAsync(Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLRefundModel))
        Dim tableName As String = If(UseMasterDatabase = True, "tblDLRefundMaster", "tblDLRefund")
        Return Await DLRefundLookupAsync(String.Format("{0}.Debtor = '{1}'", tableName, Debtor))
    End Function
    ''' <summary>
    ''' Both conditions are combined with And inside the parenthesised predicate, so only refunds
    ''' for that debtor and that invoice are returned.
    ''' </summary>
    Public Async Function DLRefundLookupByDebtorInvoiceTransIDAsync(Debtor As Guid, InvoiceTransID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLRefundModel))
        Dim tableName As String = If(UseMasterDatabase = True, "tblDLRefundMaster", "tblDLRefund")
        Return Await DLRefundLookupAsync(String.Format("{0}.Debtor = '{1}' And {2}.InvoiceTransID = '{3}'", tableName, Debtor, tableName, InvoiceTransID))
    End Function
    ''' <summary>
    ''' AuthorisedBy is nullable in the table, but this Guid argument cannot express null, so rows
    ''' with no authoriser are never returned.
    ''' </summary>
    Public Async Function DLRefundLookupByAuthorisedByAsync(AuthorisedBy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLRefundModel))
        Dim tableName As String = If(UseMasterDatabase = True, "tblDLRefundMaster", "tblDLRefund")
        Return Await DLRefundLookupAsync(String.Format("{0}.AuthorisedBy = '{1}'", tableName, AuthorisedBy))
    End Function
    ''' <summary>
    ''' Same pattern as the other lookups; soft-deleted rows are excluded by DLRefundLookupAsync.
    ''' </summary>
    Public Async Function DLRefundLookupByCreatedByAsync(CreatedBy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDLRefundModel))
        Dim tableName As String = If(UseMasterDatabase = True, "tblDLRefundMaster", "tblDLRefund")
        Return Await DLRefundLookupAsync(String.Format("{0}.CreatedBy = '{1}'", tableName, CreatedBy))
    End Function


#End Region 'Local Lookups

    '   Returns the Count of Refunds awaiting authorisation (Status='P')
    Public Async Function SelectRefundTasksCountAsync() As Task(Of ServerObjectReplyContext(Of Integer))
        ' Counts pending refunds (Status 'P', not soft-deleted) in tblDLRefund. The table name is
        ' fixed and does not depend on UseMasterDatabase. The inner joins mean a refund whose
        ' invoice or debtor contact is missing locally is not counted.
        Dim replyObject As New ServerObjectReplyContext(Of Integer)
        Dim sql As String

        Try
            ' The vbTab characters act only as whitespace between the SQL clauses.
            sql = "Select" & vbTab _
                & "Count(*) " & vbTab _
                & "from tblDLRefund " & vbTab _
                & "inner join tblDLInvoice on tblDLInvoice.TransID = tblDLRefund.InvoiceTransID " & vbTab _
                & "Inner join tblContact on tblDLInvoice.Debtor=tblContact.ContactID " & vbTab _
                & "where tblDLRefund.Status='P' and tblDLRefund.RecordDeleted = 0 "
            Using DBS As New DatabaseConnection
                Using Command As New SqliteCommand(sql, DBS.Connection)

                    Try
                        Command.CommandType = CommandType.Text
                        ' SQLite returns COUNT as a 64-bit integer inside an Object, and the
                        ' assignment below converts it implicitly to the Integer reply.
                        Dim result = Await Command.ExecuteScalarAsync
                        replyObject.ReplyObject = result
                        ' Returning inside the Using blocks still disposes the command and the
                        ' connection.
                        Return replyObject

                    Catch ex As Exception
                        replyObject.Success = False
                        replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                        Return replyObject
                    End Try
                End Using

            End Using
        Catch ex As Exception
            ' The outer handler catches failures outside the command handler, such as opening the
            ' connection, and records them through SetError rather than the inner pattern.
            replyObject.SetError("Get Refund Count", ex, "SelectRefundTasksCountAsync", "")
        End Try

        Return replyObject

    End Function

    ''' <summary>
    ''' Lists the same pending refunds that SelectRefundTasksCountAsync counts, using identical
    ''' joins and filter, so the list length matches that count. The fixed table name likewise
    ''' ignores UseMasterDatabase.
    ''' </summary>
    Public Async Function SelectRefundTasksAsync() As Task(Of ServerModelListReplyContext(Of DLRefund_AuthoriseTaskModel))
        Dim replyObject As New ServerModelListReplyContext(Of DLRefund_AuthoriseTaskModel)
        Dim sql As String

        ' The contact columns are unqualified, so SQLite resolves each one from whichever joined
        ' table has a column of that name.
        sql = "Select" & vbTab & "tblDLRefund.TransNo, " _
            & vbTab & vbTab & "tblDLRefund.TransID, " _
            & vbTab & vbTab & "tblDLRefund.TransDate, " _
            & vbTab & vbTab & "tblDLRefund.TransValue, " _
            & vbTab & vbTab & "tblDLRefund.Narrative, " _
            & vbTab & vbTab & "Individual, " _
            & vbTab & vbTab & "Title, " _
            & vbTab & vbTab & "FirstName, " _
            & vbTab & vbTab & "LastName, " _
            & vbTab & vbTab & "ContactName " _
            & vbTab & "from tblDLRefund " _
            & vbTab & "inner join tblDLInvoice on tblDLInvoice.TransID = tblDLRefund.InvoiceTransID " _
            & vbTab & "Inner join tblContact on tblDLInvoice.Debtor=tblContact.ContactID " _
            & vbTab & "where tblDLRefund.Status='P' and tblDLRefund.RecordDeleted = 0 "
        ' No sort order is applied, so the order of the rows is not defined.
        Using DBS As New DatabaseConnection
            Using Command As New SqliteCommand(sql, DBS.Connection)
                Dim Reader As SqliteDataReader

                Try
                    Command.CommandType = CommandType.Text
                    Reader = Await Command.ExecuteReaderAsync
                    Using Reader
                        While Reader.Read
                            Dim refundTask As New DLRefund_AuthoriseTaskModel

                            refundTask.TransNo = Reader("TransNo")
                            ' TransID is stored as text and parsed here; a malformed value throws
                            ' into the catch.
                            refundTask.TransID = Guid.Parse(Reader("TransID"))
                            refundTask.TransDate = Reader("TransDate")
                            refundTask.TransValue = Reader("TransValue")
                            refundTask.Narrative = Reader("Narrative")
                            refundTask.Individual = Reader("Individual")
                            refundTask.Title = Reader("Title")
                            refundTask.FirstName = Reader("FirstName")
                            refundTask.LastName = Reader("LastName")
                            refundTask.ContactName = Reader("ContactName")

                            ' Rows are added straight to the reply, so a failure partway through
                            ' returns the rows already added together with Success False.
                            replyObject.ModelList.Add(refundTask)
                        End While
                    End Using


                Catch ex As Exception
                    replyObject.Success = False
                    replyObject.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    replyObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
                    Return replyObject

                End Try
            End Using

        End Using

        Return replyObject

    End Function


#Region "Direct Server Model Queries"

    ''' <summary>
    ''' With the defaults, the query string is IncludeArchive=False&amp;Offset=0&amp;Take=10000; the
    ''' Boolean is interpolated as True or False.
    ''' </summary>
    Public Async Function GetDLRefundModelListAsync(Optional IncludeArchive As Boolean = False,
                                                  Optional Offset As Integer = 0,
                                                  Optional Take As Integer = 10000
                                                 ) As Task(Of ServerModelListReplyContext(Of DLRefundModel))
        Dim queryFields As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' The request itself is made by the base class's GetModelListAsync, using the route path
        ' given here.
        Return Await GetModelListAsync(Of DLRefundModel)("DLRefund/GetDLRefundModelList", queryFields).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The GUID is interpolated in its default hyphenated form, and the dependants mask is passed
    ''' to the server unchanged.
    ''' </summary>
    Public Async Function GetDLRefundModelAsync(TransID As Guid, DLRefundDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of DLRefundModel))
        Dim queryFields As String = $"TransID={TransID}&DLRefundDependantsMask={DLRefundDependantsMask}"
        Return Await GetModelAsync(Of DLRefundModel)("DLRefund", queryFields).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Each of these list queries differs only in its route suffix and the key fields placed in the
    ''' query string.
    ''' </summary>
    Public Async Function GetDLRefundModelListByDebtorAsync(Debtor As Guid, DLRefundDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of DLRefundModel))
        Dim queryFields As String = String.Format("Debtor={0}&DLRefundDependantsMask={1}", Debtor, DLRefundDependantsMask)
        Return Await GetModelListAsync(Of DLRefundModel)("DLRefund/GetDLRefundModelListByDebtor", queryFields).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Both GUIDs and the mask are placed into the query string in the order the format string
    ''' gives.
    ''' </summary>
    Public Async Function GetDLRefundModelListByDebtorInvoiceTransIDAsync(Debtor As Guid, InvoiceTransID As Guid, DLRefundDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of DLRefundModel))
        Dim queryFields As String = String.Format("Debtor={0}&InvoiceTransID={1}&DLRefundDependantsMask={2}", Debtor, InvoiceTransID, DLRefundDependantsMask)
        Return Await GetModelListAsync(Of DLRefundModel)("DLRefund/GetDLRefundModelListByDebtorInvoiceTransID", queryFields).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Like the local lookup, this takes a non-nullable GUID, so it cannot ask for refunds that
    ''' have no authoriser.
    ''' </summary>
    Public Async Function GetDLRefundModelListByAuthorisedByAsync(AuthorisedBy As Guid, DLRefundDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of DLRefundModel))
        Dim queryFields As String = String.Format("AuthorisedBy={0}&DLRefundDependantsMask={1}", AuthorisedBy, DLRefundDependantsMask)
        Return Await GetModelListAsync(Of DLRefundModel)("DLRefund/GetDLRefundModelListByAuthorisedBy", queryFields).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Follows the same pattern as the other server list queries, keyed on CreatedBy.
    ''' </summary>
    Public Async Function GetDLRefundModelListByCreatedByAsync(CreatedBy As Guid, DLRefundDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of DLRefundModel))
        Dim queryFields As String = String.Format("CreatedBy={0}&DLRefundDependantsMask={1}", CreatedBy, DLRefundDependantsMask)
        Return Await GetModelListAsync(Of DLRefundModel)("DLRefund/GetDLRefundModelListByCreatedBy", queryFields).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends one model to the "DLRefund" route and clears its change flags only when the server
    ''' reports success, so a failed update leaves the model marked as changed.
    ''' </summary>
    Public Async Function UpdateDLRefundModelAsync(DLRefundModel As DLRefundModel) As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext = Await UpdateModelAsync(Of DLRefundModel)("DLRefund", DLRefundModel).ConfigureAwait(False)
        If ReplyContext.Success = True Then
            DLRefundModel.AcceptAllChanges()
        End If
        Return ReplyContext
    End Function

#End Region 'Direct Server Model Queries

End Class
