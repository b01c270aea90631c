' Keeps a local SQLite copy of event delegate extra rows and forwards remote model reads and
' writes to the inherited proxy helpers. Every local method rebuilds the table name from
' UseMasterDatabase, giving "tblEventDelegateExtra" or "tblEventDelegateExtraMaster", and opens
' its own DatabaseConnection, so the constructor's choice of database fixes which table all calls
' touch. ValidateLocalTable creates or rebuilds that table, and the sync upsert and delete methods
' and the lookup queries then run plain SQL against it. Lookups filter out rows flagged
' RecordDeleted = 1, which is how the soft delete used for unsynced records hides them.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Its settings UseMasterDatabase, UseUnauthorisedAPIService and APIKey, and the generic
''' GetToSyncAsync, GetModelAsync, GetModelListAsync, UpdateModelAsync and UpdateModelListAsync
''' helpers, all come from TortenixBaseProxy, since none is declared here.
''' </summary>
Public Class EventDelegateExtraProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Leaves every inherited setting at its default, so the proxy reads the non-master table
    ''' unless UseMasterDatabase is set later.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, while the overload without an API key below
    ''' defaults it to False.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No API key is assigned, so APIKey keeps whatever value the base class starts with.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at the expected version, and False
    ''' when it had to be created or rebuilt. On any database failure it returns Success False with
    ''' the error copied from the failing call.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim Context As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblEventDelegateExtra"
        ' The master variant is a separate table with its own stored version, so the two are
        ' validated independently.
        If Me.UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using Conn As New DatabaseConnection
            'Check local version
            Dim LocalVersionNo As Integer = 2

            ' The stored version is read first. A failure here is converted into a Boolean reply
            ' with ReplyObject False, so callers do not mistake it for a current table.
            Dim LocalVersionNoResponse As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, Conn.Connection)
            If Not LocalVersionNoResponse.Success Then
                Context = LocalVersionNoResponse.AsServerObjectReplyContext(False)
                Return Context
            End If

            'Check if table exists
            Dim tableExistsResponse As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, Conn.Connection)
            ' The existence check already returns a Boolean reply, so its failure can be passed
            ' back unchanged.
            If Not tableExistsResponse.Success Then
                Return tableExistsResponse
            End If


            ' Rebuild cases traced: stored version 1 with the table present drops and recreates
            ' it; version 2 with the table missing only creates it; version 2 with the table
            ' present does nothing and keeps ReplyObject True. The value 2 above must be raised
            ' whenever the schema from GetCreateSQLite changes, or existing tables keep the old
            ' shape.
            If LocalVersionNoResponse.ReplyObject <> LocalVersionNo OrElse tableExistsResponse.ReplyObject = False Then

                ' The drop runs only when the table exists, because a plain DROP TABLE on a
                ' missing table fails in SQLite.
                If tableExistsResponse.ReplyObject Then
                    'Drop Table if it exists
                    Dim Response As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", Conn.Connection)
                    If Not Response.Success Then
                        Context.Success = Response.Success
                        Context.ErrorContext = Response.ErrorContext
                        Return Context
                    End If
                End If

                ' The create script is a list of statements run in order. The first failing
                ' statement ends the method, later statements are not run, and a table dropped
                ' above stays dropped.
                Dim sql As List(Of String) = EventDelegateExtraModel.GetCreateSQLite(UseMasterDatabase)

                For Each CMD As String In sql
                    Dim CreateResponse As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(CMD, Conn.Connection)
                    If Not CreateResponse.Success Then
                        Context.Success = CreateResponse.Success
                        Context.ErrorContext = CreateResponse.ErrorContext
                        Return Context
                    End If
                Next

                ' False tells the caller the table was rebuilt rather than found current. Any rows
                ' it held before are gone.
                Context.ReplyObject = False
            End If


        End Using

        Return Context

    End Function

    ''' <summary>
    ''' Maps the reader's current row without moving it, so callers must call Read first. The four
    ''' key columns must hold Guid text, or Guid.Parse throws. In the lookup this is caught and the
    ''' whole list is discarded. Cost and Notes are assigned from Object and converted late.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKEventDelegateExtraModel
        Return New LKEventDelegateExtraModel With { _
               .EventDelegateExtra = Guid.Parse(sdr("EventDelegateExtra")), _
               .EventExtra = Guid.Parse(sdr("EventExtra")), _
               .EventDelegate = Guid.Parse(sdr("EventDelegate")), _
               .Cost = sdr("Cost"), _
               .VATCode = Guid.Parse(sdr("VATCode")), _
               .Notes = sdr("Notes") _
                }
    End Function

    ''' <summary>
    ''' Returns the unfiltered select. Lookup callers append the WHERE and ORDER BY clauses, so this
    ''' must stay free of either.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblEventDelegateExtra"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function


#Region "Sync"

    ''' <summary>
    ''' Paging is by Offset and Take. The entity name "EventDelegateExtra" and the split mode are
    ''' passed straight to the inherited sync helper.
    ''' </summary>
    Public Async Function GetEventDelegateExtraToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of EventDelegateExtraModel))
        Return Await GetToSyncAsync(Of EventDelegateExtraModel)("EventDelegateExtra", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so single and batch writes share the same
    ''' transaction, timestamp and upsert logic.
    ''' </summary>
    Public Async Function UpdateEventDelegateExtraToSyncAsync(RecordInSync As Boolean, EventDelegateExtraModel As EventDelegateExtraModel) As Task(Of ServerReplyContext)
        Return Await UpdateEventDelegateExtraListToSyncAsync(RecordInSync, New List(Of EventDelegateExtraModel)({EventDelegateExtraModel}))
    End Function

    ''' <summary>
    ''' Writes all models in one transaction and returns Success False with the first failing
    ''' command documented in AdditionalInformation.
    ''' </summary>
    Public Async Function UpdateEventDelegateExtraListToSyncAsync(RecordInSync As Boolean, EventDelegateExtraModels As List(Of EventDelegateExtraModel)) As Task(Of ServerReplyContext)
        Dim context As New ServerReplyContext()
        Dim TableName As String = "tblEventDelegateExtra"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using Conn As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, passing True asks for a deferred transaction, so locks are
            ' taken only when the first statement reads or writes.
            Using myTransaction As SqliteTransaction = Conn.Connection.BeginTransaction(True)
                Try

                    ' The three commands are built once and reused for each model. Only their
                    ' parameters change between iterations.
                    Using VerifyCMD As New SqliteCommand("Select [EventDelegateExtra] from " & TableName & " where EventDelegateExtra = @EventDelegateExtra", Conn.Connection, myTransaction)

                        VerifyCMD.CommandType = CommandType.Text

                        Using UpdateCMD As New SqliteCommand("Update " & TableName & " Set [EventDelegateExtra] = @EventDelegateExtra,[EventExtra] = @EventExtra,[EventDelegate] = @EventDelegate,[Cost] = @Cost,[VATCode] = @VATCode,[Notes] = @Notes,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [EventDelegateExtra]= @EventDelegateExtra", Conn.Connection, myTransaction)

                            UpdateCMD.CommandType = CommandType.Text


                            Using InsertCMD As New SqliteCommand("Insert into " & TableName & "([EventDelegateExtra],[EventExtra],[EventDelegate],[Cost],[VATCode],[Notes],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@EventDelegateExtra,@EventExtra,@EventDelegate,@Cost,@VATCode,@Notes,@ModifiedDateTime,@LastSyncDateTime,0)", Conn.Connection, myTransaction)

                                InsertCMD.CommandType = CommandType.Text

                                ' Each model is an upsert: a select by key decides between update
                                ' and insert. The first failing statement sets Success to False
                                ' and returns before the commit, so disposing the transaction
                                ' rolls back rows written earlier in the batch.
                                For Each EventDelegateExtraModel As EventDelegateExtraModel In EventDelegateExtraModels
                                    Dim RecExists As Boolean = False
                                    ' AddWithValue appends rather than replaces, so without Clear
                                    ' the second model would add duplicate parameter names.
                                    VerifyCMD.Parameters.Clear()
                                    ' Keys are bound as Guid.ToString text (lowercase,
                                    ' hyphenated), so the match is a text comparison against the
                                    ' stored key format.
                                    VerifyCMD.Parameters.AddWithValue("@EventDelegateExtra", EventDelegateExtraModel.EventDelegateExtra.ToString)
                                    Try
                                        Using sdr As SqliteDataReader = Await VerifyCMD.ExecuteReaderAsync()

                                            ' Any returned row counts as existing. The loop also
                                            ' drains the reader before the update or insert reuses
                                            ' the connection.
                                            While sdr.Read
                                                RecExists = True
                                            End While

                                        End Using
                                    Catch ex As Exception
                                        context.Success = False
                                        context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(VerifyCMD)
                                        Return context
                                    End Try

                                    If RecExists = True Then
                                        'Update
                                        UpdateCMD.Parameters.Clear()
                                        UpdateCMD.Parameters.AddWithValue("@EventDelegateExtra", EventDelegateExtraModel.EventDelegateExtra.ToString)
                                        UpdateCMD.Parameters.AddWithValue("@EventExtra", EventDelegateExtraModel.EventExtra.ToString)
                                        UpdateCMD.Parameters.AddWithValue("@EventDelegate", EventDelegateExtraModel.EventDelegate.ToString)
                                        UpdateCMD.Parameters.AddWithValue("@Cost", EventDelegateExtraModel.Cost)
                                        UpdateCMD.Parameters.AddWithValue("@VATCode", EventDelegateExtraModel.VATCode.ToString)
                                        UpdateCMD.Parameters.AddWithValue("@Notes", EventDelegateExtraModel.Notes)

                                        ' RecordInSync True records a row that already matches the
                                        ' server: ModifiedDateTime is null and LastSyncDateTime is
                                        ' now. False records a local edit: ModifiedDateTime is now
                                        ' and the model's own LastSyncDateTime is kept. Both use
                                        ' local time, formatted as year-month-day
                                        ' hours:minutes:seconds.milliseconds.
                                        If RecordInSync = True Then
                                            UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        Else
                                            UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", EventDelegateExtraModel.LastSyncDateTime))
                                        End If

                                        Try
                                            ' A failing update returns before Commit, so the
                                            ' transaction rolls back when it is disposed.
                                            Await UpdateCMD.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            context.Success = False
                                            context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCMD)
                                            Return context
                                        End Try


                                    Else
                                        'Insert
                                        InsertCMD.Parameters.Clear()
                                        InsertCMD.Parameters.AddWithValue("@EventDelegateExtra", EventDelegateExtraModel.EventDelegateExtra.ToString)
                                        InsertCMD.Parameters.AddWithValue("@EventExtra", EventDelegateExtraModel.EventExtra.ToString)
                                        InsertCMD.Parameters.AddWithValue("@EventDelegate", EventDelegateExtraModel.EventDelegate.ToString)
                                        InsertCMD.Parameters.AddWithValue("@Cost", EventDelegateExtraModel.Cost)
                                        InsertCMD.Parameters.AddWithValue("@VATCode", EventDelegateExtraModel.VATCode.ToString)
                                        InsertCMD.Parameters.AddWithValue("@Notes", EventDelegateExtraModel.Notes)

                                        ' Same timestamp rule as the update branch. The insert SQL
                                        ' hard-codes RecordDeleted to 0, so new rows are visible
                                        ' to lookups at once.
                                        If RecordInSync = True Then
                                            InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                        Else
                                            InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", EventDelegateExtraModel.LastSyncDateTime))
                                        End If

                                        Try
                                            ' As with the update, returning here skips Commit and
                                            ' leaves the batch rolled back.
                                            Await InsertCMD.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            context.Success = False
                                            context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCMD)
                                            Return context
                                        End Try

                                    End If
                                Next
                            End Using
                        End Using
                    End Using


                Catch ex As Exception
                    ' Catches failures outside the per-command handlers, such as command
                    ' construction. It records the connection string instead of a command dump.
                    context.Success = False
                    context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    context.ErrorContext.AdditionalInformation = "Connection String : " & Conn.Connection.ConnectionString
                    Return context
                End Try
                ' Reached only when every model was written without an early return, so the batch
                ' commits all or nothing.
                myTransaction.Commit()
            End Using
        End Using

        Return context
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False sets RecordDeleted = 1, so the row stays
    ''' in the table but drops out of every lookup, which all require RecordDeleted = 0.
    ''' </summary>
    Public Async Function DeleteEventDelegateExtraToSyncAsync(RecordInSync As Boolean, EventDelegateExtra As Guid) As Task(Of ServerReplyContext)
        Dim context As New ServerReplyContext()

        Dim TableName As String = "tblEventDelegateExtra"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using Conn As New DatabaseConnection
            Using myTransaction As SqliteTransaction = Conn.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using deleteCMD As New SqliteCommand("Delete from " & TableName & " where [EventDelegateExtra] = @EventDelegateExtra", Conn.Connection, myTransaction)

                        deleteCMD.CommandType = CommandType.Text

                        Try
                            deleteCMD.Parameters.AddWithValue("@EventDelegateExtra", EventDelegateExtra.ToString)
                            ' A failure is only recorded on the context; the method still falls
                            ' through to the Commit below.
                            Await deleteCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            context.Success = False
                            context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
                        End Try

                    End Using
                Else
                    Using deleteCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [EventDelegateExtra] = @EventDelegateExtra", Conn.Connection, myTransaction)

                        deleteCMD.CommandType = CommandType.Text

                        Try
                            deleteCMD.Parameters.AddWithValue("@EventDelegateExtra", EventDelegateExtra.ToString)
                            Await deleteCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            context.Success = False
                            context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
                        End Try
                    End Using
                End If

                ' Commit runs on both branches, whether the statement succeeded or not.
                myTransaction.Commit()
            End Using
        End Using

        Return context
    End Function

    ''' <summary>
    ''' Same hard-delete versus soft-delete rule as the single-key method, applied to every key in
    ''' one IN clause within one transaction.
    ''' </summary>
    Public Async Function DeleteEventDelegateExtraListToSyncAsync(RecordInSync As Boolean, syncEventDelegateExtraGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim context As New ServerReplyContext()
        Dim TableName As String = "tblEventDelegateExtra"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim sGuids As String = ""

        ' Builds a quoted, comma-separated list of the keys. For example, two keys give
        ' 'key1','key2', which is placed inside In ( ... ).
        For Each G As Guid In syncEventDelegateExtraGuids
            If sGuids <> "" Then sGuids = sGuids & ","
            sGuids = sGuids & "'" & G.ToString & "'"

        Next

        Using Conn As New DatabaseConnection
            Using myTransaction As SqliteTransaction = Conn.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using deleteCMD As New SqliteCommand("Delete from " & TableName & " where [EventDelegateExtra] In (" & sGuids & ")", Conn.Connection, myTransaction)

                        deleteCMD.CommandType = CommandType.Text

                        Try
                            ' The keys are inlined in the SQL text, so no parameters are added
                            ' before execution.
                            Await deleteCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            context.Success = False
                            context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
                        End Try

                    End Using
                Else
                    Using deleteCMD As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [EventDelegateExtra] In (" & sGuids & ")", Conn.Connection, myTransaction)

                        deleteCMD.CommandType = CommandType.Text

                        Try
                            Await deleteCMD.ExecuteNonQueryAsync
                        Catch ex As Exception
                            context.Success = False
                            context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCMD)
                        End Try
                    End Using
                End If

                ' As in the single-key delete, Commit runs even after a recorded failure.
                myTransaction.Commit()
            End Using
        End Using

        Return context
    End Function

#End Region

#Region "Lookup"

    ''' <summary>
    ''' Predicate is a raw SQL fragment wrapped in parentheses and combined with RecordDeleted = 0,
    ''' so soft-deleted rows are always excluded. With an empty predicate on the non-master table,
    ''' the text is "Select * from tblEventDelegateExtra where tblEventDelegateExtra.RecordDeleted =
    ''' 0 order by tblEventDelegateExtra.EventExtra".
    ''' </summary>
    Public Async Function EventDelegateExtraLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateExtraModel))
        Dim Context As New ServerLKModelListReplyContext(Of LKEventDelegateExtraModel)
        Dim l_lst As New List(Of LKEventDelegateExtraModel)

        Dim TableName As String = "tblEventDelegateExtra"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Dim SortOrder As String = ""
        Dim SQL As String = ""
        ' The inherited sort order is appended verbatim, so it must be empty or begin with "order
        ' by".
        SortOrder = GetLookupListSortOrder()
        ' Default ordering is by the EventExtra key column.
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".EventExtra"

        SQL = LookupSQL()

        If Predicate = "" Then
            SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' The parentheses keep an OR inside the predicate from bypassing the RecordDeleted
            ' filter.
            SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using conn As New DatabaseConnection
            Using L_Cmd As New SqliteCommand(SQL, conn.Connection)

                Try
                    L_Cmd.CommandType = CommandType.Text

                    Using sdr As SqliteDataReader = Await L_Cmd.ExecuteReaderAsync

                        While sdr.Read
                            ' All rows are read before the list is attached. An exception partway
                            ' through goes to the catch, and no partial list is returned.
                            l_lst.Add(ReadLookup(sdr))
                        End While
                        Context.ModelList = l_lst

                        ' Returning inside the Using blocks still disposes the reader, command and
                        ' connection before the caller resumes.
                        Return Context

                    End Using
                Catch ex As Exception
                    Context.Success = False
                    Context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(L_Cmd)
                    Return Context
                End Try
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reuses the list lookup with a key predicate. Model is Nothing when no live row matches,
    ''' including when the row is soft-deleted, while Success stays True.
    ''' </summary>
    Public Async Function EventDelegateExtraLookupItemAsync(EventDelegateExtra As Guid) As Task(Of ServerLKModelReplyContext(Of LKEventDelegateExtraModel))
        Dim Context As New ServerLKModelReplyContext(Of LKEventDelegateExtraModel)


        Dim TableName As String = "tblEventDelegateExtra"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Dim ItemContext = Await EventDelegateExtraLookupAsync(String.Format(TableName & ".EventDelegateExtra = '{0}'", EventDelegateExtra))

        If ItemContext.Success Then
            Context.Model = ItemContext.ModelList.FirstOrDefault
        Else
            ' On failure the list lookup's error is copied across and Model stays unset.
            Context.SetError(ItemContext.ErrorContext, "")
        End If

        Return Context
    End Function
    ''' <summary>
    ''' Filters the shared lookup by the EventDelegate column. The table prefix matches the name the
    ''' lookup itself builds, so both always refer to the same table.
    ''' </summary>
    Public Async Function EventDelegateExtraLookupByEventDelegateAsync(EventDelegate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateExtraModel))

        Dim TableName As String = "tblEventDelegateExtra"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Return Await EventDelegateExtraLookupAsync(String.Format("{0}.EventDelegate = '{1}'", TableName, EventDelegate))
    End Function
    ''' <summary>
    ''' Same pattern, filtering on the EventExtra column.
    ''' </summary>
    Public Async Function EventDelegateExtraLookupByEventExtraAsync(EventExtra As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateExtraModel))

        Dim TableName As String = "tblEventDelegateExtra"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Return Await EventDelegateExtraLookupAsync(String.Format("{0}.EventExtra = '{1}'", TableName, EventExtra))
    End Function
    ''' <summary>
    ''' Same pattern, filtering on the VATCode column.
    ''' </summary>
    Public Async Function EventDelegateExtraLookupByVATCodeAsync(VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateExtraModel))

        Dim TableName As String = "tblEventDelegateExtra"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Return Await EventDelegateExtraLookupAsync(String.Format("{0}.VATCode = '{1}'", TableName, VATCode))
    End Function


#End Region


#Region "Model"

    ''' <summary>
    ''' Builds an ampersand-joined query string, where Booleans interpolate as "True" or "False".
    ''' With the defaults it is IncludeArchive=False&amp;Offset=0&amp;Take=10000.
    ''' </summary>
    Public Async Function GetEventDelegateExtraModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of EventDelegateExtraModel))
        Dim params = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of EventDelegateExtraModel)("EventDelegateExtra/GetEventDelegateExtraModelList", params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The Guid interpolates in its default hyphenated form as the only query parameter.
    ''' </summary>
    Public Async Function GetEventDelegateExtraModelAsync(EventDelegateExtra As Guid) As Task(Of ServerModelReplyContext(Of EventDelegateExtraModel))
        Dim params = $"EventDelegateExtra={EventDelegateExtra}"
        Return Await GetModelAsync(Of EventDelegateExtraModel)("EventDelegateExtra", params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The list-by-foreign-key variants differ only in their endpoint path and in which key goes
    ''' into the query string.
    ''' </summary>
    Public Async Function GetEventDelegateExtraModelListByEventDelegateAsync(EventDelegate As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateExtraModel))
        Dim params = $"EventDelegate={EventDelegate}"
        Return Await GetModelListAsync(Of EventDelegateExtraModel)("EventDelegateExtra/GetEventDelegateExtraModelListByEventDelegate", params).ConfigureAwait(False)
    End Function

    Public Async Function GetEventDelegateExtraModelListByEventExtraAsync(EventExtra As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateExtraModel))
        Dim params = $"EventExtra={EventExtra}"
        Return Await GetModelListAsync(Of EventDelegateExtraModel)("EventDelegateExtra/GetEventDelegateExtraModelListByEventExtra", params).ConfigureAwait(False)
    End Function

    Public Async Function GetEventDelegateExtraModelListByVATCodeAsync(VATCode As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateExtraModel))
        Dim params = $"VATCode={VATCode}"
        Return Await GetModelListAsync(Of EventDelegateExtraModel)("EventDelegateExtra/GetEventDelegateExtraModelListByVATCode", params).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Change tracking is reset only after the server reports success, so a failed update leaves
    ''' the model still marked as changed for another attempt.
    ''' </summary>
    Public Async Function UpdateEventDelegateExtraModelAsync(EventDelegateExtraModel As EventDelegateExtraModel) As Task(Of ServerReplyContext)
        Dim context = Await UpdateModelAsync(Of EventDelegateExtraModel)("EventDelegateExtra", EventDelegateExtraModel).ConfigureAwait(False)
        If context.Success Then
            EventDelegateExtraModel.AcceptAllChanges()
        End If
        Return context
    End Function

    ''' <summary>
    ''' An empty input returns a default reply without contacting the server. Otherwise only added,
    ''' modified or deleted models are sent, and only those have their changes accepted after
    ''' success.
    ''' </summary>
    Public Async Function UpdateEventDelegateExtraModelListAsync(EventDelegateExtraModels As List(Of EventDelegateExtraModel)) As Task(Of ServerReplyContext)
        Dim Context As ServerReplyContext
        If EventDelegateExtraModels.Count <= 0 Then
            Return New ServerReplyContext
        End If
        ' If every model is unchanged, this list is empty but is still passed to
        ' UpdateModelListAsync.
        Dim ChangedModels As List(Of EventDelegateExtraModel) = (EventDelegateExtraModels.Where(Function(m) m.IsAddedOrModified OrElse m.IsDeleted)).ToList
        Context = Await UpdateModelListAsync(Of EventDelegateExtraModel)("EventDelegateExtra", ChangedModels).ConfigureAwait(False)

        If Context.Success Then
            For Each item In ChangedModels
                item.AcceptAllChanges()
            Next
        End If


        Return Context
    End Function

#End Region

End Class
