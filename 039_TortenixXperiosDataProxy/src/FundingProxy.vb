' Keeps a local SQLite table of funding records in step with a remote service, and serves lookup
' lists read from that table. Each method picks the table per call from UseMasterDatabase, either
' "tblFunding" or "tblFundingMaster". ValidateLocalTable creates or rebuilds that table, and the
' sync and lookup queries expect it to exist. The sync methods upsert or delete rows, each inside
' its own connection and transaction, while lookups return only rows whose RecordDeleted is 0. The
' HTTP methods pass a controller path and query string to base-proxy helpers, and accept model
' changes after a successful update.
Imports System.Data.Common
Imports System.Text.Json
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class FundingProxy
    Inherits TortenixBaseProxy

#Region " Constructors and Destructors "
    ''' <summary>
    ''' UseMasterDatabase, APIKey and UseUnauthorisedAPIService are left at whatever defaults the
    ''' base proxy gives them.
    ''' </summary>
    Public Sub New()
        'Required for the Web API Action.InvokeAsync function
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload below, so the
    ''' chosen overload changes which API service is used when the flag is omitted.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' APIKey is not set by this overload and keeps the base proxy's value.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region

    ''' <summary>
    ''' Returns True when the table already exists at the expected version, and False after it had
    ''' to be created or rebuilt. If any step fails, it returns Success = False with that step's
    ''' error. For example, stored version 0 with an existing table means drop, run the create
    ''' statements, then reply False. A rebuild discards every row the table held.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim comReply As New ServerObjectReplyContext(Of Boolean)
        ' The reply starts as True and is only set to False after a successful rebuild.
        comReply.ReplyObject = True

        ' Raise this number when the schema from FundingModel.GetCreateSQLite changes, so existing
        ' local tables fail the version check and get rebuilt.
        Dim TableVersionNo As Integer = 1
        Dim strTableName As String = "tblFunding"
        If UseMasterDatabase Then strTableName += "Master"
        Using conn As New DatabaseConnection
            ' If the version lookup fails, the method returns before the existence check, with the
            ' error converted into a Boolean reply.
            Dim comLocalVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(strTableName, conn.Connection)
            If comLocalVersionNo.Success = False Then
                comReply = comLocalVersionNo.AsServerObjectReplyContext(False)
                Return comReply
            End If

            Dim comExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(strTableName, conn.Connection)

            If comExists.Success = False Then
                Return comExists
            End If

            ' A missing table is only created, for example version 1 but no table. An existing
            ' table with another version, such as 2, is dropped first and then created.
            If comLocalVersionNo.ReplyObject <> TableVersionNo OrElse comExists.ReplyObject = False Then
                If comExists.ReplyObject = True Then
                    ' The DROP runs only when the table exists, so a missing table cannot make
                    ' this statement fail.
                    Dim comDropTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName & "", conn.Connection)
                    If comDropTable.Success = False Then
                        comReply.Success = False
                        comReply.ErrorContext = comDropTable.ErrorContext
                        Return comReply
                    End If

                End If
                ' The create script may hold several statements, which run in order and stop at
                ' the first failure. No transaction wraps them, so statements already run stay
                ' applied.
                Dim arrSQL As List(Of String) = FundingModel.GetCreateSQLite(UseMasterDatabase)
                For Each strSQL As String In arrSQL
                    Dim comSQL As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(strSQL, conn.Connection)
                    If comSQL.Success = False Then
                        comReply.Success = False
                        comReply.ErrorContext = comSQL.ErrorContext
                        Return comReply
                    End If
                Next
                comReply.ReplyObject = False
            End If
        End Using
        Return comReply
    End Function


    ''' <summary>
    ''' Maps one reader row by column name. Funding is stored as text and parsed back to a Guid, so
    ''' non-GUID text throws, and the calling lookup's handler catches it. The method is Shared, so
    ''' it needs no proxy state.
    ''' </summary>
    Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKFundingModel
        Dim model As New LKFundingModel
        model.Funding = Guid.Parse(sdr("Funding"))
        model.FundingDsc = sdr("FundingDsc")
        model.Archive = sdr("Archive")
        Return model
    End Function


    ''' <summary>
    ''' Returns an unfiltered select that callers extend with their own where and order by clauses.
    ''' </summary>
    Function LookupSQL() As String
        Dim strTableName As String = "tblFunding"

        If UseMasterDatabase Then strTableName += "Master"

        Return "Select * from " & strTableName & ""
    End Function


#Region "SyncProxy"


    ''' <summary>
    ''' Upserts each model: it checks whether the Funding key exists, then runs the update or the
    ''' insert. When RecordInSync is True, ModifiedDateTime is cleared to NULL and LastSyncDateTime
    ''' is set to now, marking the row as matching the server. When it is False, ModifiedDateTime is
    ''' set to now and the model's LastSyncDateTime is kept, marking a local change. Timestamps are
    ''' written as local-time text in the yyyy-MM-dd HH:mm:ss.fff format.
    ''' </summary>
    Public Async Function UpdateFundingListToSyncAsync(ByVal RecordInSync As Boolean, ByVal FundingModels As List(Of FundingModel)) As Task(Of ServerReplyContext)

        Dim comReply As New ServerReplyContext
        Dim strTableName As String = "tblFunding"
        If UseMasterDatabase Then strTableName += "Master"
        Using conn As New DatabaseConnection
            ' Microsoft.Data.Sqlite's BeginTransaction(True) opens a deferred transaction, and the
            ' whole batch shares it. Each early Return leaves the Using without committing, so
            ' disposing the transaction rolls back rows already written in this call.
            Using tran As SqliteTransaction = conn.Connection.BeginTransaction(True)
                Dim comCheck As SqliteCommand = Nothing
                Dim commUpdate As SqliteCommand = Nothing
                Dim commInsert As SqliteCommand = Nothing
                Try

                    ' The three commands are built once and reused for every model, with their
                    ' parameters cleared and rebound on each pass.
                    comCheck = New SqliteCommand("Select [Funding] from " & strTableName & " where Funding = @Funding", conn.Connection, tran)
                    comCheck.CommandType = CommandType.Text
                    ' Funding appears in both SET and WHERE with the same value, so the key never
                    ' changes. RecordDeleted is not touched, so a soft-deleted row stays flagged
                    ' after an update.
                    commUpdate = New SqliteCommand("Update " & strTableName & " " &
                                                                       "Set [Funding] = @Funding," &
                                                                       "[FundingDsc] = @FundingDsc," &
                                                                       "[Archive] = @Archive," &
                                                                       "[ModifiedDateTime] = @ModifiedDateTime, " &
                                                                       "[LastSyncDateTime] = @LastSyncDateTime " &
                                                                       "Where  [Funding]= @Funding" & "",
                                                                      conn.Connection, tran)
                    commUpdate.CommandType = CommandType.Text

                    ' New rows always start with RecordDeleted = 0, so they show up in lookups at
                    ' once.
                    commInsert = New SqliteCommand("Insert into " & strTableName & "(" &
                                                                "[Funding]," &
                                                                "[FundingDsc]," &
                                                                "[Archive]," &
                                                                "[ModifiedDateTime]," &
                                                                "[LastSyncDateTime]," &
                                                                "[RecordDeleted]" &
                                                                ") " &
                                                                "values (" &
                                                                "@Funding," &
                                                                "@FundingDsc," &
                                                                "@Archive," &
                                                                "@ModifiedDateTime," &
                                                                "@LastSyncDateTime," &
                                                                "0)" &
                                                                "",
                                                               conn.Connection, tran)
                    commInsert.CommandType = CommandType.Text

                    For Each mdl As FundingModel In FundingModels
                        Dim bolExists As Boolean = False
                        ' Every write and filter in this class binds the Guid's ToString form, so
                        ' the text comparison against stored keys matches.
                        comCheck.Parameters.Clear()
                        comCheck.Parameters.AddWithValue("@Funding", mdl.Funding.ToString)
                        Try
                            Using sdr As SqliteDataReader = Await comCheck.ExecuteReaderAsync
                                ' The rows are only drained. Any returned row means the key
                                ' exists.
                                While sdr.Read
                                    bolExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' The error records the failing command through DocumentSQLiteCommand,
                            ' so the bound values can be seen.
                            comReply.Success = False
                            comReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            comReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(comCheck)
                            Return comReply
                        End Try
                        If bolExists Then
                            commUpdate.Parameters.Clear()
                            Try
                                commUpdate.Parameters.AddWithValue("@Funding", mdl.Funding.ToString)
                                commUpdate.Parameters.AddWithValue("@FundingDsc", mdl.FundingDsc)
                                commUpdate.Parameters.AddWithValue("@Archive", mdl.Archive)
                                ' The in-sync branch records the sync time. The other branch
                                ' stamps a local modification and keeps the model's last sync
                                ' time.
                                If RecordInSync = True Then
                                    commUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    commUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    commUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    commUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", mdl.LastSyncDateTime))
                                End If
                                Await commUpdate.ExecuteNonQueryAsync

                            Catch ex As Exception
                                comReply.Success = False
                                comReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                comReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(commUpdate)
                                Return comReply
                            End Try
                        Else
                            Try
                                commInsert.Parameters.Clear()
                                commInsert.Parameters.AddWithValue("@Funding", mdl.Funding.ToString)
                                commInsert.Parameters.AddWithValue("@FundingDsc", mdl.FundingDsc)
                                commInsert.Parameters.AddWithValue("@Archive", mdl.Archive)
                                If RecordInSync = True Then
                                    commInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    commInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    commInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    commInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", mdl.LastSyncDateTime))
                                End If
                                Await commInsert.ExecuteNonQueryAsync

                            Catch ex As Exception
                                comReply.Success = False
                                comReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                comReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(commInsert)
                                Return comReply
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' This outer handler catches failures outside the per-model handlers, such as
                    ' building the commands, and reports the connection string instead of a
                    ' command.
                    comReply.Success = False
                    comReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    comReply.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                    Return comReply
                Finally
                    ' The Finally block disposes the commands on every path, including each early
                    ' Return.
                    comCheck?.Dispose()
                    commUpdate?.Dispose()
                    commInsert?.Dispose()
                End Try
                ' Commit is reached only after every model was written without error.
                tran.Commit()
            End Using

        End Using

        Return comReply

    End Function

    ''' <summary>
    ''' When RecordInSync is True, the row is physically deleted. Otherwise it is only flagged
    ''' RecordDeleted = 1, which keeps it in the table but hides it from lookups. An unknown Guid
    ''' affects no rows and still reports success.
    ''' </summary>
    Public Async Function DeleteFundingToSyncAsync(ByVal RecordInSync As Boolean, ByVal Funding As Guid) As Task(Of ServerReplyContext)

        Dim comReply As New ServerReplyContext
        Dim strTableName As String = "tblFunding"
        If UseMasterDatabase Then strTableName += "Master"
        Using conn As New DatabaseConnection
            Using tran As SqliteTransaction = conn.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Dim commDelete As SqliteCommand = New SqliteCommand("Delete from " & strTableName & " where [Funding] = @Funding", conn.Connection, tran)
                    Using commDelete
                        commDelete.CommandType = CommandType.Text
                        Try
                            commDelete.Parameters.AddWithValue("@Funding", Funding.ToString)
                            Await commDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            comReply.Success = False
                            comReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            comReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(commDelete)
                        End Try
                    End Using
                Else
                    Dim commDelete As SqliteCommand = New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [Funding] = @Funding", conn.Connection, tran)
                    Using commDelete
                        commDelete.CommandType = CommandType.Text
                        Try
                            commDelete.Parameters.AddWithValue("@Funding", Funding.ToString)
                            Await commDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            comReply.Success = False
                            comReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            comReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(commDelete)
                        End Try
                    End Using
                End If
                ' A statement failure is reported through comReply rather than by returning early,
                ' so the Commit still runs.
                tran.Commit()
            End Using

        End Using

        Return comReply

    End Function


    ''' <summary>
    ''' Hard-deletes or soft-flags every listed Guid in one statement. Each Guid is quoted into an
    ''' IN list, for example two Guids become 'g1','g2'. An empty list yields "In ()", which SQLite
    ''' accepts as matching nothing.
    ''' </summary>
    Public Async Function DeleteFundingListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncFundingGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim comReply As New ServerReplyContext
        Dim strTableName As String = "tblFunding"
        If UseMasterDatabase Then strTableName += "Master"
        Dim strInClause As String = ""
        For Each Funding As Guid In syncFundingGuids
            If strInClause <> "" Then strInClause += ","
            strInClause += "'" & Funding.ToString & "'"
        Next

        Using conn As New DatabaseConnection
            Using tran As SqliteTransaction = conn.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Dim commDelete As SqliteCommand = New SqliteCommand("Delete from " & strTableName & " where [Funding] In (" & strInClause & ")", conn.Connection, tran)
                    Using commDelete
                        commDelete.CommandType = CommandType.Text
                        Try
                            Await commDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            comReply.Success = False
                            comReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            comReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(commDelete)
                        End Try
                    End Using
                Else
                    Dim commDelete As SqliteCommand = New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [Funding] In (" & strInClause & ")", conn.Connection, tran)
                    Using commDelete
                        commDelete.CommandType = CommandType.Text
                        Try
                            Await commDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            comReply.Success = False
                            comReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            comReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(commDelete)
                        End Try
                    End Using
                End If
                tran.Commit()
            End Using

        End Using

        Return comReply

    End Function

#End Region

#Region "Lookup"
    ''' <summary>
    ''' Predicate is raw SQL placed inside parentheses, so an OR in it cannot bypass the
    ''' RecordDeleted = 0 filter. Callers must qualify columns with the current table name. With an
    ''' empty predicate on the master table, the query becomes "Select * from tblFundingMaster where
    ''' tblFundingMaster.RecordDeleted = 0 order by tblFundingMaster.FundingDsc".
    ''' </summary>
    Public Async Function FundingLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKFundingModel))
        Dim comReply As New ServerLKModelListReplyContext(Of LKFundingModel)
        Dim arrModels As New List(Of LKFundingModel)
        Dim strSQL As String = ""

        Dim strTableName As String = "tblFunding"

        If UseMasterDatabase Then strTableName += "Master"

        strSQL = ""
        ' The base value is appended as-is, so a non-empty value must be a complete "order by ..."
        ' clause, like the default built below.
        Dim strOrderBy As String = GetLookupListSortOrder()
        If strOrderBy = "" Then strOrderBy = "order by " & strTableName & ".FundingDsc"

        ' This replaces the empty string set above with the base select from LookupSQL.
        strSQL = LookupSQL()
        If Predicate = "" Then
            strSQL = strSQL & " where " & strTableName & ".RecordDeleted = 0 " & strOrderBy
        Else
            strSQL = strSQL & " where (" & Predicate & ") and " & strTableName & ".RecordDeleted = 0 " & strOrderBy
        End If
        Using conn As New DatabaseConnection
            ' This read runs without a transaction, on its own connection.
            Using comm As SqliteCommand = New SqliteCommand(strSQL, conn.Connection)
                Try
                    comm.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await comm.ExecuteReaderAsync
                        While sdr.Read
                            arrModels.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' No matching rows gives an empty list with Success left unchanged.
                    comReply.ModelList = arrModels
                    Return comReply
                Catch ex As Exception
                    comReply.Success = False
                    comReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    comReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(comm)
                    Return comReply
                End Try
            End Using

        End Using
    End Function

    ''' <summary>
    ''' Builds a table-qualified equality predicate on the Guid's text and reuses
    ''' FundingLookupAsync, so a soft-deleted or unknown key yields a Nothing model. A failure
    ''' copies the list reply's error through SetError.
    ''' </summary>
    Public Async Function FundingLookupItemAsync(ByVal Funding As Guid) As Task(Of ServerLKModelReplyContext(Of LKFundingModel))
        Dim comReply As New ServerLKModelReplyContext(Of LKFundingModel)
        ' The table name must match the one FundingLookupAsync derives from the same flag, or the
        ' qualified column in the predicate would not resolve.
        Dim strTable As String = If(UseMasterDatabase = True, "tblFundingMaster", "tblFunding")
        Dim comListReply As ServerLKModelListReplyContext(Of LKFundingModel) = Await FundingLookupAsync(String.Format(strTable & ".Funding = '{0}'", Funding))
        If comListReply.Success Then
            comReply.Model = comListReply.ModelList.FirstOrDefault
        Else
            comReply.SetError(comListReply.ErrorContext)
        End If
        Return comReply
    End Function

#End Region


#Region "Server Http Methods"


    ''' <summary>
    ''' Paging goes into the query string, and Take defaults to 10000 records. Interpolating the
    ''' Boolean writes True or False.
    ''' </summary>
    Public Async Function GetFundingModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of FundingModel))
        Dim strParams As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of FundingModel)("Funding/GetFundingModelList", strParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The single-model request goes to the "Funding" path, with the Guid interpolated in its
    ''' default text form.
    ''' </summary>
    Public Async Function GetFundingModelAsync(ByVal Funding As Guid) As Task(Of ServerModelReplyContext(Of FundingModel))
        Dim strParams As String = $"Funding={Funding}"
        Return Await GetModelAsync(Of FundingModel)("Funding", strParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Changes are accepted only after the server reports success, so a failed update leaves the
    ''' model's change tracking intact for a retry.
    ''' </summary>
    Public Async Function UpdateFundingModelAsync(ByVal FundingModel As FundingModel) As Task(Of ServerReplyContext)
        Dim comReply As ServerReplyContext = Await Me.UpdateModelAsync(Of FundingModel)("Funding", FundingModel).ConfigureAwait(False)
        If comReply.Success Then
            FundingModel.AcceptAllChanges()
        End If
        Return comReply
    End Function

    ''' <summary>
    ''' Only added, modified or deleted models are sent, and only those have their changes accepted
    ''' afterwards. An empty input returns a default reply without contacting the server. A
    ''' non-empty list with nothing changed still sends an empty list.
    ''' </summary>
    Public Async Function UpdateFundingModelListAsync(ByVal FundingModels As List(Of FundingModel)) As Task(Of ServerReplyContext)
        If FundingModels.Count > 0 Then
            Dim refModified As List(Of FundingModel) = FundingModels.Where(Function(m As FundingModel) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim comReply As ServerReplyContext = Await Me.UpdateModelListAsync(Of FundingModel)("Funding", refModified).ConfigureAwait(False)
            If comReply.Success Then
                For Each mdl As FundingModel In refModified
                    mdl.AcceptAllChanges()
                Next
            End If
            Return comReply
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Passes the sync window, paging, customer, owner and split mode unchanged to the base
    ''' GetToSyncAsync for the "Funding" path.
    ''' </summary>
    Public Async Function GetFundingToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of FundingModel))
        Return Await Me.GetToSyncAsync(Of FundingModel)("Funding", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a list so it goes through the same upsert and transaction as a
    ''' batch of one.
    ''' </summary>
    Public Async Function UpdateFundingToSyncAsync(ByVal RecordInSync As Boolean, ByVal FundingModel As FundingModel) As Task(Of ServerReplyContext)
        Return Await UpdateFundingListToSyncAsync(RecordInSync, New List(Of FundingModel) From {FundingModel})
    End Function

#End Region

End Class
