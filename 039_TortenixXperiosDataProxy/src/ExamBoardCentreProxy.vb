' Keeps exam board centre records in step between a local SQLite table and a remote service.
' UseMasterDatabase picks the local table: tblExamBoardCentre, or the same name with a Master
' suffix. ValidateLocalTable must create that table before the sync methods write rows or the
' lookup methods read them. The sync methods upsert rows or delete them, either fully or by
' setting RecordDeleted, and stamp the modified and last-sync times. The lookup methods read rows
' that are not flagged as deleted into LKExamBoardCentreModel objects, using LookupSQL and
' ReadLookup. The remote GET and UPDATE methods build route and query strings and pass them to the
' inherited model helpers.
Imports System.Net.Http
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Azure.Storage.Blobs
Imports System.Net.Http.Headers
Imports System.IO.Compression
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Every method below derives its local table name from the UseMasterDatabase flag inherited from
''' TortenixBaseProxy, so the flags set by the constructor decide which table and service mode each
''' call uses.
''' </summary>
Public Class ExamBoardCentreProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets none of the flags or the API key, so the values come from the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload below that
    ''' takes only UseMaster.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so calls rely on whatever APIKey the base class already holds.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "Local Database"
    ''' <summary>
    ''' Returns True when the table already exists at CurrentTableVersion and False when it was
    ''' created in this call. A failed version lookup, existence check, drop or create returns a
    ''' failed reply instead.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts as True, so if the table exists at the current version the method
        ' returns True without touching the schema.
        Dim lReply = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The Master suffix gives tblExamBoardCentreMaster; every method in this class repeats
        ' this naming rule, so the names must stay in step.
        Dim TableName As String = "tblExamBoardCentre"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Using conn As New DatabaseConnection
            ' Raising this number makes the next call drop and recreate the table, which discards
            ' every local row in it.
            Dim CurrentTableVersion As Integer = 1

            ' A failed version lookup is turned into a Boolean reply whose ReplyObject is False,
            ' and the method stops before checking whether the table exists.
            Dim lTableVersion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, conn.Connection)
            If Not lTableVersion.Success Then
                lReply = lTableVersion.AsServerObjectReplyContext(False)
                Return lReply
            End If
            Dim lTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, conn.Connection)
            If Not lTableExists.Success Then
                Return lTableExists
            End If
            ' For example, a stored version of 0 with the table present leads to a drop and a
            ' create, while version 1 with the table missing leads to a create with no drop.
            If lTableVersion.ReplyObject <> CurrentTableVersion OrElse Not lTableExists.ReplyObject Then
                If lTableExists.ReplyObject Then
                    ' The drop runs only when the table exists, because dropping a missing table
                    ' would fail and return an error reply.
                    Dim lDropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", conn.Connection)
                    If Not lDropReply.Success Then
                        lReply.Success = False
                        lReply.ErrorContext = lDropReply.ErrorContext
                        Return lReply
                    End If
                End If


                ' The create statements run in list order, and the first one that fails ends the
                ' method, which may leave the schema half built.
                Dim lArrayReply As List(Of String) = ExamBoardCentreModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql As String In lArrayReply
                    Dim lCreateReply = LocalDatabase.ExecuteLocalSQL(sql, conn.Connection)
                    If Not lCreateReply.Success Then
                        lReply.Success = False
                        lReply.ErrorContext = lCreateReply.ErrorContext
                        Return lReply
                    End If
                Next

                ' False tells the caller the table was just created and is empty.
                lReply.ReplyObject = False
            End If
        End Using
        Return lReply
    End Function
#End Region
#Region "Process Data"
    ''' <summary>
    ''' Both key columns are stored as text and turned back into Guids here, so Guid.Parse throws if
    ''' a row holds text that is not a Guid. The method is Shared, so any reader over this table's
    ''' columns can use it.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKExamBoardCentreModel
        Return New LKExamBoardCentreModel With {
           .ExamBoardCentre = Guid.Parse(sdr.Item("ExamBoardCentre")),
           .ExamBoardCentreDsc = sdr.Item("ExamBoardCentreDsc"),
           .ExamBoard = Guid.Parse(sdr.Item("ExamBoard")),
         .Archive = sdr.Item("Archive")
          }
    End Function
    ''' <summary>
    ''' Returns the query with no WHERE clause, so ExamBoardCentreLookupAsync can add its own filter
    ''' and sort order.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblExamBoardCentre"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function
#End Region
#Region "Sync Functions"


    ''' <summary>
    ''' Wraps the single model in a one-item list, so single and bulk updates share the same
    ''' transaction and error handling.
    ''' </summary>
    Public Async Function UpdateExamBoardCentreToSyncAsync(RecordInSync As Boolean, ExamBoardCentreModel As ExamBoardCentreModel) As Task(Of ServerReplyContext)
        Return Await UpdateExamBoardCentreListToSyncAsync(RecordInSync, New List(Of ExamBoardCentreModel) From {ExamBoardCentreModel})
    End Function
    ''' <summary>
    ''' Upserts each model inside one transaction. A select by key decides between update and
    ''' insert, and any failure returns before Commit, so the transaction is disposed without
    ''' committing and none of the list is written.
    ''' </summary>
    Public Async Function UpdateExamBoardCentreListToSyncAsync(RecordInSync As Boolean, ExamBoardCentreModels As List(Of ExamBoardCentreModel)) As Task(Of ServerReplyContext)
        Dim lreply As New ServerReplyContext
        Dim TableName As String = "tblExamBoardCentre"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Using conn As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, the True argument asks for a deferred transaction, so
            ' SQLite takes its locks at the first statement instead of at once.
            Using lcheck As SqliteTransaction = conn.Connection.BeginTransaction(True)

                ' The three commands are built once and reused for every model, which is why each
                ' use clears its parameters first.
                Dim sqlSelect As New SqliteCommand("Select [ExamBoardCentre] from " & TableName & " where ExamBoardCentre = @ExamBoardCentre", conn.Connection, lcheck)
                sqlSelect.CommandType = CommandType.Text
                Dim sqlUpdate As New SqliteCommand("Update " & TableName & " Set [ExamBoardCentre] = @ExamBoardCentre,[ExamBoardCentreDsc] = @ExamBoardCentreDsc,[ExamBoard] = @ExamBoard,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamBoardCentre]= @ExamBoardCentre", conn.Connection, lcheck)
                sqlUpdate.CommandType = CommandType.Text
                ' New rows always start with RecordDeleted set to 0, so the lookups can see them
                ' straight away.
                Dim sqlInsert As New SqliteCommand("Insert into " & TableName & "([ExamBoardCentre],[ExamBoardCentreDsc],[ExamBoard],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamBoardCentre,@ExamBoardCentreDsc,@ExamBoard,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", conn.Connection, lcheck)
                sqlInsert.CommandType = CommandType.Text
                Try
                    For Each m In ExamBoardCentreModels
                        ' Reset for each model; it turns True only if the select finds a row with
                        ' this key.
                        Dim hasrows As Boolean = False
                        sqlSelect.Parameters.Clear()
                        ' Guids are stored as their ToString text, so every key comparison in this
                        ' class must use the same text form.
                        sqlSelect.Parameters.AddWithValue("@ExamBoardCentre", m.ExamBoardCentre.ToString())
                        Try
                            Using sdr As SqliteDataReader = Await sqlSelect.ExecuteReaderAsync
                                While sdr.Read
                                    hasrows = True
                                End While
                            End Using
                        Catch ex As Exception
                            lreply.Success = False
                            lreply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                            lreply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSelect)
                            Return lreply
                        End Try
                        ' The update also writes the key back to itself, which keeps the parameter
                        ' set the same as the insert.
                        If hasrows Then
                            sqlUpdate.Parameters.Clear()
                            Try
                                sqlUpdate.Parameters.AddWithValue("@ExamBoardCentre", m.ExamBoardCentre.ToString)
                                sqlUpdate.Parameters.AddWithValue("@ExamBoardCentreDsc", m.ExamBoardCentreDsc)
                                sqlUpdate.Parameters.AddWithValue("@ExamBoard", m.ExamBoard.ToString)
                                sqlUpdate.Parameters.AddWithValue("@Archive", m.Archive)
                                ' When RecordInSync is True, ModifiedDateTime is cleared and
                                ' LastSyncDateTime is set to now, marking the row as matching the
                                ' server. Otherwise ModifiedDateTime is set to now and the model's
                                ' own LastSyncDateTime is kept, marking a local change. Times use
                                ' local time in yyyy-MM-dd HH:mm:ss.fff form.
                                If RecordInSync Then
                                    sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If
                                Await sqlUpdate.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                lreply.Success = False
                                lreply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                                lreply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
                                Return lreply
                            End Try
                        Else
                            Try
                                ' Clearing here matters because the insert command is reused for
                                ' every model that has no existing row.
                                sqlInsert.Parameters.Clear()
                                sqlInsert.Parameters.AddWithValue("@ExamBoardCentre", m.ExamBoardCentre.ToString)
                                sqlInsert.Parameters.AddWithValue("@ExamBoardCentreDsc", m.ExamBoardCentreDsc)
                                sqlInsert.Parameters.AddWithValue("@ExamBoard", m.ExamBoard.ToString)
                                sqlInsert.Parameters.AddWithValue("@Archive", m.Archive)
                                ' Uses the same timestamp rule as the update branch, so a row's
                                ' sync state does not depend on whether it was inserted or
                                ' updated.
                                If RecordInSync Then
                                    sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If
                                Await sqlInsert.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                lreply.Success = False
                                lreply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                                lreply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsert)
                                Return lreply
                            End Try

                        End If
                    Next

                Catch ex As Exception
                    ' Catches failures outside the inner Try blocks and adds the connection string
                    ' to the error instead of the SQL text.
                    lreply.Success = False
                    lreply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                    lreply.ErrorContext.AdditionalInformation = "Connection String : " & conn.Connection.ConnectionString
                    Return lreply
                Finally
                    ' The Finally block disposes the commands on every path, including the early
                    ' returns, before the transaction's Using block ends.
                    sqlSelect.Dispose()
                    sqlUpdate.Dispose()
                    sqlInsert.Dispose()
                End Try
                ' Reached only when every model was written without error.
                lcheck.Commit()
            End Using
        End Using
        Return lreply
    End Function
    ''' <summary>
    ''' When RecordInSync is True, the row is removed outright. Otherwise RecordDeleted is set to 1,
    ''' so the row stays for a later sync but the lookup methods, which filter on RecordDeleted = 0,
    ''' no longer return it.
    ''' </summary>
    Public Async Function DeleteExamBoardCentreToSyncAsync(RecordInSync As Boolean, ExamBoardCentre As Guid) As Task(Of ServerReplyContext)
        Dim lreply As New ServerReplyContext
        Dim TableName As String = "tblExamBoardCentre"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Using conn As New DatabaseConnection
            Using lcheck As SqliteTransaction = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using sql As New SqliteCommand("Delete from " & TableName & " where [ExamBoardCentre] = @ExamBoardCentre", conn.Connection, lcheck)
                        With sql
                            .CommandType = CommandType.Text
                            Try
                                ' The Guid goes in as a parameter in the same ToString text form
                                ' the upsert uses to store keys.
                                .Parameters.AddWithValue("@ExamBoardCentre", ExamBoardCentre.ToString())
                                Await sql.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                lreply.Success = False
                                lreply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                                lreply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql)
                            End Try
                        End With
                    End Using
                Else
                    ' This is the soft delete: the row stays in the table but has RecordDeleted
                    ' set to 1.
                    Using sql As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ExamBoardCentre] = @ExamBoardCentre", conn.Connection, lcheck)
                        With sql
                            .CommandType = CommandType.Text
                            Try
                                .Parameters.AddWithValue("@ExamBoardCentre", ExamBoardCentre.ToString())
                                Await sql.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                lreply.Success = False
                                lreply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                                lreply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql)
                            End Try
                        End With
                    End Using
                End If

                lcheck.Commit()
            End Using
        End Using
        Return lreply
    End Function

    ''' <summary>
    ''' Does the same hard or soft delete for many keys in one statement, using an IN list built
    ''' from the Guids instead of parameters.
    ''' </summary>
    Public Async Function DeleteExamBoardCentreListToSyncAsync(RecordInSync As Boolean, syncExamBoardCentreGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim lreply As New ServerReplyContext
        Dim TableName As String = "tblExamBoardCentre"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' A comma goes before each item except the first, so two Guids a and b give 'a','b'.
        Dim SB As String = ""
        For Each ExamBoardCentre As Guid In syncExamBoardCentreGuids
            If SB <> "" Then
                SB &= ","
            End If
            ' Each Guid is quoted in the same ToString text form used when rows are stored, so the
            ' IN match compares text with text.
            SB &= "'" & ExamBoardCentre.ToString & "'"
        Next
        Using conn As New DatabaseConnection
            Using lcheck As SqliteTransaction = conn.Connection.BeginTransaction(True)
                ' When RecordInSync is True, the matching rows are deleted. Otherwise only their
                ' RecordDeleted flag is set, as in the single-key method.
                If RecordInSync Then
                    Using sql As New SqliteCommand("Delete from " & TableName & " where [ExamBoardCentre] In (" & SB & ")", conn.Connection, lcheck)
                        With sql
                            .CommandType = CommandType.Text
                            Try
                                Await sql.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                lreply.Success = False
                                lreply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                                lreply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql)
                            End Try
                        End With
                    End Using
                Else
                    Using sql As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ExamBoardCentre] In (" & SB & ")", conn.Connection, lcheck)
                        With sql
                            .CommandType = CommandType.Text
                            Try
                                Await sql.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                lreply.Success = False
                                lreply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                                lreply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sql)
                            End Try
                        End With
                    End Using
                End If

                lcheck.Commit()
            End Using
        End Using
        Return lreply
    End Function

#End Region
#Region "Offline Sync Lookups"
    ''' <summary>
    ''' Reads rows that are not flagged as deleted, optionally narrowed by Predicate, which is raw
    ''' SQL text added to the query. Predicate is wrapped in parentheses so that an OR inside it
    ''' cannot get around the RecordDeleted filter.
    ''' </summary>
    Public Async Function ExamBoardCentreLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKExamBoardCentreModel))
        Dim lreply As New ServerLKModelListReplyContext(Of LKExamBoardCentreModel)
        Dim lModels As New List(Of LKExamBoardCentreModel)
        Dim TableName As String = "tblExamBoardCentre"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Dim sSQL As String = ""
        ' An empty sort order from the base class falls back to sorting by description.
        Dim sSortOrder As String = GetLookupListSortOrder()
        If sSortOrder = "" Then
            sSortOrder = "order by " & TableName & ".ExamBoardCentreDsc"
        End If

        sSQL = LookupSQL()
        If Predicate = "" Then
            ' With no predicate on the normal table, this gives: Select * from tblExamBoardCentre
            ' where tblExamBoardCentre.RecordDeleted = 0 order by
            ' tblExamBoardCentre.ExamBoardCentreDsc.
            sSQL &= " where " & TableName & ".RecordDeleted = 0 " & sSortOrder
        Else
            sSQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sSortOrder
        End If
        Using conn As New DatabaseConnection
            Using cmd As New SqliteCommand(sSQL, conn.Connection)
                Try
                    With cmd
                        .CommandType = CommandType.Text
                        Dim sdr As SqliteDataReader = Await .ExecuteReaderAsync
                        Using sdr
                            While sdr.Read
                                lModels.Add(ReadLookup(sdr))
                            End While
                        End Using
                    End With
                    ' When no rows match, the reply still succeeds and holds an empty list.
                    lreply.ModelList = lModels
                    Return lreply
                Catch ex As Exception
                    ' On a failed query or a row that ReadLookup cannot parse, the reply carries
                    ' the error and the command text, and rows already read are dropped.
                    lreply.Success = False
                    lreply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString())
                    lreply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return lreply
                End Try
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Looks up a single row by key through the list lookup. If no row matches, Model is Nothing
    ''' while the reply still reports success.
    ''' </summary>
    Public Async Function ExamBoardCentreLookupItemAsync(ExamBoardCentre As Guid) As Task(Of ServerLKModelReplyContext(Of LKExamBoardCentreModel))
        Dim lreply As New ServerLKModelReplyContext(Of LKExamBoardCentreModel)
        Dim sCriteria As String
        Dim TableName As String = If(UseMasterDatabase, "tblExamBoardCentreMaster", "tblExamBoardCentre")
        ' The column is qualified with the table name and the Guid text is quoted, matching how
        ' keys are stored.
        sCriteria = String.Format(TableName & ".ExamBoardCentre = '{0}'", ExamBoardCentre)
        Dim lModel = Await ExamBoardCentreLookupAsync(sCriteria)
        If lModel.Success Then
            lreply.Model = lModel.ModelList.FirstOrDefault()
        Else
            ' Passes the list lookup's error on to the caller, so a failed query is not mistaken
            ' for a missing row.
            lreply.SetError(lModel.ErrorContext, "")
        End If
        Return lreply
    End Function
    ''' <summary>
    ''' Returns every centre for one exam board that is not flagged as deleted, sorted as in
    ''' ExamBoardCentreLookupAsync.
    ''' </summary>
    Public Async Function ExamBoardCentreLookupByExamBoardAsync(ExamBoard As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamBoardCentreModel))
        Dim TableName As String = If(UseMasterDatabase, "tblExamBoardCentreMaster", "tblExamBoardCentre")
        Return Await ExamBoardCentreLookupAsync($"{TableName}.ExamBoard = '{ExamBoard}'")
    End Function
#End Region
#Region "Async Function"
#Region "GET LIST"
    ''' <summary>
    ''' Builds the query string for the inherited list helper. With the defaults it gives
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000.
    ''' </summary>
    Public Async Function GetExamBoardCentreModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ExamBoardCentreModel))
        Dim sCriteria As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of ExamBoardCentreModel)("ExamBoardCentre/GetExamBoardCentreModelList", sCriteria).ConfigureAwait(False)
    End Function
#End Region

#Region "GET"
    ''' <summary>
    ''' Sends the key as the ExamBoardCentre query value to the base ExamBoardCentre route.
    ''' </summary>
    Public Async Function GetExamBoardCentreModelAsync(ExamBoardCentre As Guid) As Task(Of ServerModelReplyContext(Of ExamBoardCentreModel))
        Dim sCriteria As String = String.Format("ExamBoardCentre={0}", ExamBoardCentre)
        Return Await GetModelAsync(Of ExamBoardCentreModel)("ExamBoardCentre", sCriteria).ConfigureAwait(False)
    End Function
#End Region

#Region "GET LIST BY"
    ''' <summary>
    ''' Filters on the server by exam board, unlike ExamBoardCentreLookupByExamBoardAsync, which
    ''' reads the local table.
    ''' </summary>
    Public Async Function GetExamBoardCentreModelListByExamBoardAsync(ExamBoard As Guid) As Task(Of ServerModelListReplyContext(Of ExamBoardCentreModel))
        Dim sCriteria As String = String.Format("ExamBoard={0}", ExamBoard)
        Return Await GetModelListAsync(Of ExamBoardCentreModel)("ExamBoardCentre/GetExamBoardCentreModelListByExamBoard", sCriteria).ConfigureAwait(False)
    End Function
#End Region

#Region "UPDATE"
    ''' <summary>
    ''' AcceptAllChanges runs only after a successful send, so a model that fails to save keeps its
    ''' changed state and is sent again next time.
    ''' </summary>
    Public Async Function UpdateExamBoardCentreModelAsync(ExamBoardCentreModel As ExamBoardCentreModel) As Task(Of ServerReplyContext)
        Dim lret = Await UpdateModelAsync(Of ExamBoardCentreModel)("ExamBoardCentre", ExamBoardCentreModel).ConfigureAwait(False)
        If lret.Success Then
            ExamBoardCentreModel.AcceptAllChanges()
        End If
        Return lret
    End Function

#End Region

#Region "UPDATE LIST"
    ''' <summary>
    ''' An empty list returns a new default reply without calling the service.
    ''' </summary>
    Public Async Function UpdateExamBoardCentreModelListAsync(ExamBoardCentreModels As List(Of ExamBoardCentreModel)) As Task(Of ServerReplyContext)
        If ExamBoardCentreModels.Count > 0 Then
            ' Only models that were added, modified or deleted are sent. If none qualify, the
            ' service is still called with an empty list.
            Dim lValidList As List(Of ExamBoardCentreModel) = ExamBoardCentreModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim lRet = Await UpdateModelListAsync(Of ExamBoardCentreModel)("ExamBoardCentre", lValidList).ConfigureAwait(False)
            If lRet.Success Then
                ' Only the models that were sent are marked as accepted; unchanged models in the
                ' input are left as they were.
                For Each Model As ExamBoardCentreModel In lValidList
                    Model.AcceptAllChanges()
                Next
            End If
            Return lRet
        End If
        Return New ServerReplyContext
    End Function

#End Region
#End Region

#Region "Async Functions For Offline App Sync"
    ''' <summary>
    ''' Passes all paging, customer, owner and split-mode arguments to the inherited GetToSyncAsync
    ''' under the ExamBoardCentre route. The models it returns are what
    ''' UpdateExamBoardCentreListToSyncAsync writes locally.
    ''' </summary>
    Public Async Function GetExamBoardCentreToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ExamBoardCentreModel))
        Return Await GetToSyncAsync(Of ExamBoardCentreModel)("ExamBoardCentre", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
#End Region
End Class
