' Keeps bursary records in a local SQLite table and forwards list, single-model, update and sync
' requests to a remote service through the base proxy's helpers. The local table is tblBursary, or
' tblBursaryMaster when UseMasterDatabase is set, and each local method builds that name from the
' flag. ValidateLocalTable should run before the local reads and writes, because it creates the
' table, or drops and recreates it, when its recorded version is not 1. Local writes run in one
' transaction per call and track sync state through ModifiedDateTime, LastSyncDateTime and a
' RecordDeleted soft-delete flag, and lookups hide rows whose RecordDeleted is set. Caught
' failures come back as reply contexts with Success False and an error context, not as exceptions.
Imports System.Net.Http
Imports Azure.Core
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' The API key, the master-database and unauthorised-service flags, the remote call helpers and the
''' error helpers used below all come from TortenixBaseProxy.
''' </summary>
Public Class BursaryProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Sets no flags, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep whatever
    ''' values the base class gives them.
    ''' </summary>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True in this overload but to False in the overload
    ''' without an API key.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Leaves APIKey unset, so only the flags that choose the table and the service are configured.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns True when the local table already existed at the expected version, and False
    ''' when it had to be created or rebuilt. Success is False only when the version check, the
    ''' existence check, the drop or a create statement fails.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        ' Starts as True, meaning the table was already current. It becomes False only after the
        ' table is created or rebuilt.
        Dim ReturnContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' Must match the names that BursaryModel.GetCreateSQLite creates for the same flag, or the
        ' version and existence checks look at the wrong table.
        Dim TableName As String = "tblBursary"
        If Me.UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Using sqLiteManager As New DatabaseConnection

            Dim expectedVersion As Integer = 1
            ' A failed version lookup stops the method before anything changes and is returned as
            ' a Boolean reply carrying False.
            Dim CurrentVerson As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, sqLiteManager.Connection)
            If CurrentVerson.Success = False Then
                Return CurrentVerson.AsServerObjectReplyContext(Of Boolean)(False)
            End If

            ' The failed existence reply is returned as it is, since it already has the right
            ' reply type.
            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, sqLiteManager.Connection)
            If TableExists.Success = False Then
                Return TableExists
            End If

            ' Rebuilds when either test fails. For example, version 0 with the table present leads
            ' to a drop and then the creates, while version 1 with the table missing leads to the
            ' creates only.
            If CurrentVerson.ReplyObject <> expectedVersion OrElse
                    TableExists.ReplyObject = False Then

                If TableExists.ReplyObject Then
                    ' Drops only a table that exists. These statements run outside any
                    ' transaction, so if a later create statement fails, the table stays dropped.
                    Dim DropTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", sqLiteManager.Connection)
                    If DropTable.Success = False Then
                        ReturnContext.Success = False
                        ReturnContext.ErrorContext = DropTable.ErrorContext
                        Return ReturnContext
                    End If
                End If
                ' The statements run in list order and stop at the first one that fails, whose
                ' error context is returned with Success False.
                Dim sql As List(Of String) = BursaryModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each SQLItem As String In sql
                    Dim CreateResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQLItem, sqLiteManager.Connection)
                    If CreateResult.Success = False Then
                        ReturnContext.Success = False
                        ReturnContext.ErrorContext = CreateResult.ErrorContext
                        Return ReturnContext
                    End If
                Next
                ' Tells the caller that the table was just created empty, so no earlier local rows
                ' remain.
                ReturnContext.ReplyObject = False
            End If


        End Using

        Return ReturnContext

    End Function

    ''' <summary>
    ''' Reads the Bursary, BursaryDsc and Archive columns by name, so any query whose result has
    ''' those columns can use it. Bursary is stored as Guid text and parsed back here.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKBursaryModel

        Dim lk = New LKBursaryModel With {
        .Bursary = Guid.Parse(sdr.Item("Bursary")),
        .BursaryDsc = sdr.Item("BursaryDsc"),
        .Archive = sdr.Item("Archive")
    }

        Return lk

    End Function

    ''' <summary>
    ''' Returns only the select clause, either "Select * from tblBursary" or "Select * from
    ''' tblBursaryMaster". BursaryLookupAsync adds the where and order by clauses.
    ''' </summary>
    Public Function LookupSQL() As String


        Dim SQL As String = "Select * from " + "tblBursary"
        If Me.UseMasterDatabase = True Then SQL = SQL + "Master"
        SQL = SQL + ""

        Return SQL + ""
    End Function

    ''' <summary>
    ''' Upserts each model. It first checks whether the row exists, then runs the update or the
    ''' insert. Any failure returns before Commit, and disposing an uncommitted transaction rolls
    ''' back the rows already written in this call. An empty list commits nothing and returns
    ''' success.
    ''' </summary>
    Public Async Function UpdateBursaryListToSyncAsync(RecordInSync As Boolean, BursaryModels As List(Of BursaryModel)) As Task(Of ServerReplyContext)

        Dim ReturnContext As New ServerReplyContext

        Dim TableName = "tblBursary"
        If Me.UseMasterDatabase = True Then TableName = TableName & "Master"

        Using sqLiteManager As New DatabaseConnection

            ' Microsoft.Data.Sqlite treats True as a deferred transaction, so the database lock is
            ' taken when the first statement runs, not here.
            Using sqlLiteTransaction = sqLiteManager.Connection.BeginTransaction(True)

                ' The three commands are built once and reused for every model. Only their
                ' parameters are rebuilt on each pass.
                Using DoesRecordExistCommand As New SqliteCommand("Select [Bursary] from " & TableName & " where Bursary = @Bursary", sqLiteManager.Connection, sqlLiteTransaction)
                    DoesRecordExistCommand.CommandType = Data.CommandType.Text

                    ' Keyed on Bursary, so setting Bursary to itself leaves the key unchanged.
                    ' RecordDeleted is not touched, so a soft-deleted row stays hidden after an
                    ' update.
                    Using UpdateCommand As New SqliteCommand($"Update {TableName} " &
                    $"Set [Bursary] = @Bursary," &
                    $"[BursaryDsc] = @BursaryDsc," &
                    $"[Archive] = @Archive," &
                    $"[ModifiedDateTime] = @ModifiedDateTime, " &
                    $"[LastSyncDateTime] = @LastSyncDateTime " &
                    $"Where  [Bursary]= @Bursary", sqLiteManager.Connection, sqlLiteTransaction)
                        UpdateCommand.CommandType = Data.CommandType.Text

                        ' RecordDeleted is written as a literal 0, so every newly inserted row
                        ' shows up in lookups.
                        Using InsertCommand As New SqliteCommand($"Insert into {TableName}" &
                        "([Bursary]," &
                        "[BursaryDsc]," &
                        "[Archive]," &
                        "[ModifiedDateTime]," &
                        "[LastSyncDateTime]," &
                        "[RecordDeleted]) " &
                            "values " &
                        "(@Bursary," &
                        "@BursaryDsc," &
                        "@Archive," &
                        "@ModifiedDateTime," &
                        "@LastSyncDateTime," &
                        "0)", sqLiteManager.Connection, sqlLiteTransaction)
                            InsertCommand.CommandType = Data.CommandType.Text

                            Try
                                ' if ModifiedDateTime = NULL then this field is In sync so NO need to send a LastSyncDateTime
                                ' If ModifiedDateTime <> NULL Then this field Is NOT In sync so send a LastSyncDateTime
                                For Each Model As BursaryModel In BursaryModels

                                    ' Reset on each model so a match from the previous model does
                                    ' not carry over.
                                    Dim Exists As Boolean = False

                                    ' Parameters are cleared before re-adding, because
                                    ' AddWithValue would otherwise add a second @Bursary to the
                                    ' reused command.
                                    DoesRecordExistCommand.Parameters.Clear()
                                    DoesRecordExistCommand.Parameters.AddWithValue("@Bursary", Model.Bursary.ToString)
                                    Try
                                        ' Any returned row marks the record as present. The loop
                                        ' only drains the reader.
                                        Using sdr As SqliteDataReader = Await DoesRecordExistCommand.ExecuteReaderAsync()
                                            While sdr.Read
                                                Exists = True
                                            End While
                                        End Using
                                    Catch ex2 As Exception
                                        ReturnContext.Success = False
                                        ' The error context records the method name, and the
                                        ' command text with its parameters, to show which
                                        ' statement failed.
                                        ReturnContext.ErrorContext = GetErrorContext(ex2, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                        ReturnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DoesRecordExistCommand)
                                        Return ReturnContext
                                    End Try

                                    If Exists Then

                                        UpdateCommand.Parameters.Clear()
                                        UpdateCommand.Parameters.AddWithValue("@Bursary", Model.Bursary.ToString)
                                        UpdateCommand.Parameters.AddWithValue("@BursaryDsc", Model.BursaryDsc)
                                        UpdateCommand.Parameters.AddWithValue("@Archive", Model.Archive)
                                        ' When RecordInSync is True, a null ModifiedDateTime marks
                                        ' the row as matching the server, and LastSyncDateTime is
                                        ' stamped with the local time as text in year-month-day
                                        ' hours:minutes:seconds.milliseconds form.
                                        If RecordInSync = True Then
                                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                        Else
                                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                            ' An out-of-sync row gets the current local time as
                                            ' ModifiedDateTime and keeps the model's own
                                            ' LastSyncDateTime, written in the same text form.
                                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Model.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                        End If

                                        Try
                                            Await UpdateCommand.ExecuteNonQueryAsync
                                        Catch ex2 As Exception
                                            ReturnContext.Success = False
                                            ReturnContext.ErrorContext = GetErrorContext(ex2, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                            ReturnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCommand)
                                            Return ReturnContext
                                        End Try

                                    Else


                                        InsertCommand.Parameters.Clear()
                                        InsertCommand.Parameters.AddWithValue("@Bursary", Model.Bursary.ToString)
                                        InsertCommand.Parameters.AddWithValue("@BursaryDsc", Model.BursaryDsc)
                                        InsertCommand.Parameters.AddWithValue("@Archive", Model.Archive)
                                        ' Uses the same timestamp rules as the update branch, so
                                        ' an inserted row and an updated row end up in the same
                                        ' sync state.
                                        If RecordInSync = True Then
                                            ' The model is just being created and no sync details so please insert a Null for the 
                                            '  Modified Date and the current date for LastSyncDate
                                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                        Else
                                            ' The model has just been created here but has not been synced to the Server yet
                                            ' so a  ModifiedDateTime will be created here and a null LastSync date
                                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Model.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                        End If
                                        Try
                                            Await InsertCommand.ExecuteNonQueryAsync
                                        Catch ex2 As Exception
                                            ReturnContext.Success = False
                                            ReturnContext.ErrorContext = GetErrorContext(ex2, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                            ReturnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertCommand)
                                            Return ReturnContext
                                        End Try

                                    End If

                                Next

                            Catch ex2 As Exception

                                ' Catches exceptions raised outside the per-statement handlers,
                                ' such as while building parameters. The connection string is
                                ' attached here because no single command is to blame.
                                ReturnContext.Success = False
                                ReturnContext.ErrorContext = GetErrorContext(ex2, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                                ReturnContext.ErrorContext.AdditionalInformation = "Connection String : " + sqLiteManager.Connection.ConnectionString
                                Return ReturnContext
                            End Try

                        End Using

                    End Using

                End Using

                ' Reached only when every model's check and write succeeded, because each failure
                ' path returns earlier.
                sqlLiteTransaction.Commit()

            End Using

        End Using

        Return ReturnContext

    End Function

    ''' <summary>
    ''' When RecordInSync is True the row is removed. Otherwise RecordDeleted is set to 1, which
    ''' keeps the row for a later sync but hides it from lookups. An unknown Guid affects no rows
    ''' and still returns success.
    ''' </summary>
    Public Async Function DeleteBursaryToSyncAsync(RecordInSync As Boolean, Bursary As Guid) As Task(Of ServerReplyContext)

        Dim ReturnContext As New ServerReplyContext

        Dim TableName As String = "tblBursary"
        If Me.UseMasterDatabase = True Then TableName = TableName & "Master"

        Using sqLiteManager As New DatabaseConnection

            Using sqlLiteTransaction = sqLiteManager.Connection.BeginTransaction(True)

                ' After a caught failure in either branch, execution still reaches Commit and the
                ' reply returns with Success False.
                If RecordInSync = True Then
                    Using cmd As New SqliteCommand("Delete from " + TableName + " where [Bursary] = @Bursary", sqLiteManager.Connection, sqlLiteTransaction)
                        cmd.CommandType = Data.CommandType.Text
                        Try

                            cmd.Parameters.AddWithValue("@Bursary", Bursary.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex2 As Exception
                            ReturnContext.Success = False
                            ReturnContext.ErrorContext = GetErrorContext(ex2, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ReturnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)

                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " + TableName + " Set RecordDeleted = 1 where [Bursary] = @Bursary", sqLiteManager.Connection, sqlLiteTransaction)
                        cmd.CommandType = Data.CommandType.Text
                        Try

                            cmd.Parameters.AddWithValue("@Bursary", Bursary.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex2 As Exception
                            ReturnContext.Success = False
                            ReturnContext.ErrorContext = GetErrorContext(ex2, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            ReturnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)

                        End Try
                    End Using

                End If

                sqlLiteTransaction.Commit()

            End Using

        End Using

        Return ReturnContext


    End Function

    ''' <summary>
    ''' Handles the whole list with one statement. The Guids are joined as quoted text, so two Guids
    ''' give 'first','second' inside the In clause, which matches how Bursary is stored.
    ''' </summary>
    Public Async Function DeleteBursaryListToSyncAsync(RecordInSync As Boolean, syncBursaryGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim ReturnContext As New ServerReplyContext

        ' Declared outside the Try so the Finally block can dispose whichever command was built.
        Dim cmd As SqliteCommand

        Dim TableName As String = "tblBursary"
        If Me.UseMasterDatabase = True Then TableName = TableName & "Master"

        Dim GuidText As String = ""
        For Each Guid As Guid In syncBursaryGuids
            If GuidText <> "" Then
                GuidText = GuidText + ","
            End If
            GuidText = GuidText + "'" + Guid.ToString + "'"
        Next

        Using sqLiteManager As New DatabaseConnection

            Using sqlLiteTransaction = sqLiteManager.Connection.BeginTransaction(True)

                If RecordInSync = True Then
                    cmd = New SqliteCommand("Delete from " + TableName + " where [Bursary] In (" + GuidText + ")", sqLiteManager.Connection, sqlLiteTransaction)
                Else
                    cmd = New SqliteCommand("Update " + TableName + " Set RecordDeleted = 1 where [Bursary] In (" + GuidText + ")", sqLiteManager.Connection, sqlLiteTransaction)

                End If
                Try

                    Await cmd.ExecuteNonQueryAsync
                Catch ex2 As Exception
                    ReturnContext.Success = False
                    ReturnContext.ErrorContext = GetErrorContext(ex2, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReturnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)

                Finally
                    ' Disposes the command whether it succeeded or failed, because it is not
                    ' wrapped in a Using block.
                    cmd.Dispose()
                End Try

                ' Runs even after a caught failure, and in that case the reply carries Success
                ' False.
                sqlLiteTransaction.Commit()

            End Using

        End Using

        Return ReturnContext

    End Function

    ''' <summary>
    ''' Predicate is inserted as raw SQL text and must name columns against the same table name. For
    ''' example, passing "tblBursary.Archive = 0" gives "Select * from tblBursary where
    ''' (tblBursary.Archive = 0) and tblBursary.RecordDeleted = 0 order by tblBursary.BursaryDsc".
    ''' </summary>
    Public Async Function BursaryLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKBursaryModel))

        Dim ReturnContext As New ServerLKModelListReplyContext(Of LKBursaryModel)

        Dim sql As String

        Dim TableName As String = "tblBursary"
        If Me.UseMasterDatabase = True Then TableName = TableName & "Master"

        sql = ""

        ' A sort order from the base class takes precedence, and sorting by description is used
        ' only when it returns empty text.
        Dim OrderBy As String = GetLookupListSortOrder()

        If OrderBy = "" Then
            OrderBy = "order by " + TableName + ".BursaryDsc"
        End If

        sql = LookupSQL()
        If Predicate = "" Then
            sql = sql & " where " & TableName & ".RecordDeleted = 0 " & OrderBy
        Else
            sql = sql & " where (" & Predicate & ")" & " and " & TableName & ".RecordDeleted = 0 " & OrderBy
        End If

        Using sqLiteManager As New DatabaseConnection

            Dim lklist As New List(Of LKBursaryModel)

            ' A plain read with no transaction, because nothing is written here.
            Using cmd = New SqliteCommand(sql, sqLiteManager.Connection)
                Try

                    cmd.CommandType = CommandType.Text

                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            lklist.Add(BursaryProxy.ReadLookup(sdr))
                        End While
                    End Using

                    ' Set only after every row has been read, so on failure ModelList stays at the
                    ' reply context's default.
                    ReturnContext.ModelList = lklist

                Catch ex As Exception
                    ReturnContext.Success = False
                    ReturnContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    ReturnContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try

            End Using

        End Using

        Return ReturnContext

    End Function

    ''' <summary>
    ''' Reuses the list lookup with a key predicate. String.Format writes the Guid in the same form
    ''' that Guid.ToString stored. A missing or soft-deleted row gives a successful reply whose
    ''' Model is Nothing.
    ''' </summary>
    Public Async Function BursaryLookupItemAsync(Bursary As Guid) As Task(Of ServerLKModelReplyContext(Of LKBursaryModel))

        Dim ReturnContext As New ServerLKModelReplyContext(Of LKBursaryModel)

        Dim TableName As String = "tblBursary"
        If Me.UseMasterDatabase = True Then TableName = TableName & "Master"

        Dim ListReply As ServerLKModelListReplyContext(Of LKBursaryModel) = Await BursaryLookupAsync(String.Format(TableName & ".Bursary = '{0}'", Bursary))
        If ListReply.Success = True Then
            ReturnContext.Model = ListReply.ModelList.FirstOrDefault
        Else
            ReturnContext.SetError(ListReply.ErrorContext, "")
        End If

        Return ReturnContext

    End Function

    ''' <summary>
    ''' Booleans interpolate as True or False, so the defaults send
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000.
    ''' </summary>
    Public Async Function GetBursaryModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of BursaryModel))

        Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of BursaryModel)("Bursary/GetBursaryModelList", Parameters).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The Guid is sent in its default hyphenated text form as the Bursary query value.
    ''' </summary>
    Public Async Function GetBursaryModelAsync(Bursary As Guid) As Task(Of ServerModelReplyContext(Of BursaryModel))

        Dim Parameters As String = $"Bursary={Bursary}"
        Return Await GetModelAsync(Of BursaryModel)("Bursary", Parameters).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Change tracking is accepted only after the server confirms the update, so a failed call
    ''' leaves the model marked as changed for a retry.
    ''' </summary>
    Public Async Function UpdateBursaryModelAsync(BursaryModel As BursaryModel) As Task(Of ServerReplyContext)

        Dim Reply As ServerReplyContext = Await UpdateModelAsync(Of BursaryModel)("Bursary", BursaryModel).ConfigureAwait(False)
        If Reply.Success Then
            BursaryModel.AcceptAllChanges()
        End If
        Return Reply

    End Function

    Public Async Function UpdateBursaryModelListAsync(BursaryModels As List(Of BursaryModel)) As Task(Of ServerReplyContext)
        ' This proxy function will make a COPY of the BursaryModels list changes to prevent any changes to the original objects 
        ' until the AcceptAllchanges is called here
        If BursaryModels.Count > 0 Then

            ' Sends only added, modified or deleted models. If none qualify, the call still goes
            ' out with an empty list.
            Dim ModifiedModels As List(Of BursaryModel) = BursaryModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim Reply As ServerReplyContext = Await UpdateModelListAsync(Of BursaryModel)("Bursary", ModifiedModels).ConfigureAwait(False)
            If Reply.Success Then
                For Each Model As BursaryModel In ModifiedModels
                    Model.AcceptAllChanges()
                Next

            End If
            ' Only the models that were sent have their changes accepted. Untouched models keep
            ' their state as it was.
            Return Reply
        Else
            ' An empty input list makes no remote call and returns a new reply context at its
            ' default state.
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Passes the sync window, paging, customer, owner and split mode straight to the base helper
    ''' under the Bursary route.
    ''' </summary>
    Public Async Function GetBursaryToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of BursaryModel))
        Return Await GetToSyncAsync(Of BursaryModel)("Bursary", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-element list, so it follows the same existence check,
    ''' timestamp rules and transaction as the list method.
    ''' </summary>
    Public Async Function UpdateBursaryToSyncAsync(RecordInSync As Boolean, BursaryModel As BursaryModel) As Task(Of ServerReplyContext)
        Return Await UpdateBursaryListToSyncAsync(RecordInSync, New List(Of BursaryModel) From {BursaryModel})
    End Function


End Class
