' Keeps a local SQLite copy of report technique level records and reaches the matching server API
' through the inherited proxy helpers. Every local method works out its table name the same way,
' adding "Master" when UseMasterDatabase is set, so one instance only ever touches one of the two
' tables. ValidateLocalTable is meant to run first, because it drops and recreates the table
' whenever its stored version differs from the expected one. The sync writers upsert or delete
' rows inside a transaction, and the lookup readers filter out soft-deleted rows and turn each row
' into a lookup model through ReadLookup. The API methods only build query strings and pass them
' to the base class's generic get, update and sync calls.
Imports System.IO.Compression
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class ReportTechniqueLevelProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    ''' <summary>
    ''' Sets no flags itself, so the master-table choice, the API service choice and the key stay at
    ''' whatever defaults the base class gives them.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' When a key is given, UseUnauthorisedAPIService defaults to True, while the overload below
    ''' defaults it to False, so the same call without that argument targets a different service
    ''' depending on which overload is used.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#End Region

#Region "Local Database"
    ''' <summary>
    ''' Returns True in ReplyObject when the table already exists at the expected version, and False
    ''' when it had to be created or rebuilt, so a caller can tell that the local copy is now empty
    ''' and needs a full sync.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tblName As String = "tblReportTechniqueLevel"
        If UseMasterDatabase Then tblName &= "Master"

        'Ok now we see if we can fetch the table to use.
        Using cn As New DatabaseConnection
            ' The expected schema version; raising it makes every existing local table fail the
            ' check below and be rebuilt.
            Dim DefaultLocalVersion As Integer = 1 'For new tables.
            'Does table exist here?
            Dim LocalReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tblName, cn.Connection)
            ' A failed version lookup stops the check before anything is dropped, so an existing
            ' table is never thrown away on a read error.
            If LocalReply.Success = False Then Return LocalReply.AsServerObjectReplyContext(False)
            Dim lExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tblName, cn.Connection)
            If lExists.Success = False Then Return lExists
            Dim CreateSQLs As List(Of String)
            ' Rebuilds when either test fails. With a stored version of 0 and an existing table,
            ' the table is dropped and recreated. With version 1 and no table, it is only created.
            ' With version 1 and an existing table, nothing changes and the reply stays True.
            If LocalReply.ReplyObject <> DefaultLocalVersion OrElse lExists.ReplyObject = False Then
                If lExists.ReplyObject = True Then
                    'If table needs update then get rid of it
                    Dim RResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tblName & "", cn.Connection)
                    If RResult.Success = False Then
                        reply.Success = False
                        reply.ErrorContext = RResult.ErrorContext
                        Return reply
                    End If
                End If
                ' The model supplies the create statements for the chosen table. They run in order
                ' and stop at the first failure, which can leave the table part built.
                CreateSQLs = ReportTechniqueLevelModel.GetCreateSQLite(UseMasterDatabase)
                For Each cSql As String In CreateSQLs
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(cSql, cn.Connection)
                    If CreateReply.Success = False Then
                        reply.Success = False
                        reply.ErrorContext = CreateReply.ErrorContext
                        Return reply
                    End If
                Next
                reply.ReplyObject = False
            End If
        End Using
        Return reply
    End Function
    ''' <summary>
    ''' Each column holds GUID text written with Guid.ToString by the sync writers; Guid.Parse
    ''' throws if a value is not in GUID form or is DBNull, and that exception reaches the caller's
    ''' catch.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKReportTechniqueLevelModel
        Return New LKReportTechniqueLevelModel With {
            .ReportTechniqueLevel = Guid.Parse(sdr.Item("ReportTechniqueLevel")),
            .ReportTechnique = Guid.Parse(sdr.Item("ReportTechnique")),
            .ReportLevel = Guid.Parse(sdr.Item("ReportLevel"))
        }
    End Function
    ''' <summary>
    ''' Returns only the bare select, with no trailing space or clause, so callers must start
    ''' whatever they append with a space, as ReportTechniqueLevelLookupAsync does.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tblName As String = "tblReportTechniqueLevel"
        If Me.UseMasterDatabase Then tblName &= "Master"
        Return "Select * from " & tblName & ""
    End Function
    ''' <summary>
    ''' Wraps the single model in a one-item list so both paths share the same upsert and
    ''' transaction logic.
    ''' </summary>
    Public Async Function UpdateReportTechniqueLevelToSyncAsync(RecordInSync As Boolean, ReportTechniqueLevelModel As ReportTechniqueLevelModel) As Task(Of ServerReplyContext)
        Return Await UpdateReportTechniqueLevelListToSyncAsync(RecordInSync, New List(Of ReportTechniqueLevelModel) From {ReportTechniqueLevelModel})
    End Function
    ''' <summary>
    ''' Upserts each model: an update if its key is already present, otherwise an insert. All writes
    ''' share one transaction, so the batch lands as a whole or not at all. An empty list commits
    ''' with no changes and returns the default reply.
    ''' </summary>
    Public Async Function UpdateReportTechniqueLevelListToSyncAsync(RecordInSync As Boolean, ReportTechniqueLevelModels As List(Of ReportTechniqueLevelModel)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim tblName As String = "tblReportTechniqueLevel"
        If UseMasterDatabase Then tblName &= "Master"
        Using cn As New DatabaseConnection
            ' The Boolean argument asks Microsoft.Data.Sqlite for a deferred transaction, so the
            ' database lock is taken at the first write and not when the transaction begins.
            Using dbTxn = cn.Connection.BeginTransaction(True)
                Dim RecordExistsInLocalDB As Boolean
                'We first check if the list of records exist within the Database
                Using LocalCommandCheck As New SqliteCommand("Select [ReportTechniqueLevel] from " & tblName & " where ReportTechniqueLevel = @ReportTechniqueLevel", cn.Connection, dbTxn)
                    LocalCommandCheck.CommandType = CommandType.Text
                    Using LocalCommandUpdate As New SqliteCommand("Update " & tblName & " Set [ReportTechniqueLevel] = @ReportTechniqueLevel,[ReportTechnique] = @ReportTechnique,[ReportLevel] = @ReportLevel,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ReportTechniqueLevel]= @ReportTechniqueLevel", cn.Connection, dbTxn)
                        LocalCommandUpdate.CommandType = CommandType.Text
                        Using LocalCommandInsert As New SqliteCommand("Insert into " & tblName & "([ReportTechniqueLevel],[ReportTechnique],[ReportLevel],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ReportTechniqueLevel,@ReportTechnique,@ReportLevel,@ModifiedDateTime,@LastSyncDateTime,0)", cn.Connection, dbTxn)
                            LocalCommandInsert.CommandType = CommandType.Text
                            Try
                                For Each m In ReportTechniqueLevelModels
                                    ' Must be reset for each model, or a match on an earlier model
                                    ' would turn every later insert into an update.
                                    RecordExistsInLocalDB = False
                                    'Now, for each of the records we check if it exists.
                                    LocalCommandCheck.Parameters.Clear()
                                    LocalCommandCheck.Parameters.AddWithValue("@ReportTechniqueLevel", m.ReportTechniqueLevel.ToString)
                                    Try
                                        Using LocalReader As SqliteDataReader = Await LocalCommandCheck.ExecuteReaderAsync
                                            ' The reader is drained only to learn whether a row
                                            ' exists. Any row at all sets the flag.
                                            While LocalReader.Read
                                                RecordExistsInLocalDB = True
                                            End While
                                        End Using
                                    Catch ex As Exception
                                        reply.Success = False
                                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCommandCheck)
                                        ' An early return skips Commit, and disposing the
                                        ' uncommitted transaction rolls back every row already
                                        ' written in this batch.
                                        Return reply
                                    End Try

                                    If RecordExistsInLocalDB = True Then
                                        LocalCommandUpdate.Parameters.Clear()
                                        'Prepare Update SQL
                                        Try
                                            LocalCommandUpdate.Parameters.AddWithValue("@ReportTechniqueLevel", m.ReportTechniqueLevel.ToString)
                                            LocalCommandUpdate.Parameters.AddWithValue("@ReportTechnique", m.ReportTechnique.ToString)
                                            LocalCommandUpdate.Parameters.AddWithValue("@ReportLevel", m.ReportLevel.ToString)
                                            ' An in-sync record gets a null ModifiedDateTime and
                                            ' LastSyncDateTime set to now, which marks it as
                                            ' matching the server. Otherwise ModifiedDateTime is
                                            ' set to now and the model's own LastSyncDateTime is
                                            ' kept, so the row is seen as a local edit made after
                                            ' its last sync.
                                            If RecordInSync = True Then
                                                LocalCommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                ' Dates are stored as local-time text in
                                                ' year-month-day hour:minute:second.millisecond
                                                ' order with zero padding, so comparing them as
                                                ' strings matches comparing them as times.
                                                LocalCommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                LocalCommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                                LocalCommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                            End If
                                            ' The update never touches RecordDeleted, so a
                                            ' soft-deleted row that is upserted again stays hidden
                                            ' from lookups.
                                            Await LocalCommandUpdate.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            reply.Success = False
                                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCommandUpdate)
                                            Return reply
                                        End Try
                                    Else
                                        'Prepare Insert Sql
                                        Try
                                            LocalCommandInsert.Parameters.Clear()
                                            LocalCommandInsert.Parameters.AddWithValue("@ReportTechniqueLevel", m.ReportTechniqueLevel.ToString)
                                            LocalCommandInsert.Parameters.AddWithValue("@ReportTechnique", m.ReportTechnique.ToString)
                                            LocalCommandInsert.Parameters.AddWithValue("@ReportLevel", m.ReportLevel.ToString)
                                            If RecordInSync = True Then
                                                LocalCommandInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                                LocalCommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                            Else
                                                LocalCommandInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                                LocalCommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                            End If
                                            ' New rows always start with RecordDeleted = 0, since
                                            ' the insert statement hard-codes it.
                                            Await LocalCommandInsert.ExecuteNonQueryAsync
                                        Catch ex As Exception
                                            reply.Success = False
                                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCommandInsert)
                                            Return reply
                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                reply.Success = False
                                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                reply.ErrorContext.AdditionalInformation = "Connection String : " & cn.Connection.ConnectionString
                                Return reply
                            End Try
                        End Using
                    End Using
                End Using
                ' Reached only when every model was written without error.
                dbTxn.Commit()
            End Using
        End Using
        Return reply
    End Function
    ''' <summary>
    ''' In sync, the row is removed outright. Otherwise it is only flagged with RecordDeleted = 1,
    ''' which keeps it in the table but hides it from every lookup below, since they filter on
    ''' RecordDeleted = 0.
    ''' </summary>
    Public Async Function DeleteReportTechniqueLevelToSyncAsync(RecordInSync As Boolean, ReportTechniqueLevel As Guid) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim tblName As String = "tblReportTechniqueLevel"
        If UseMasterDatabase Then tblName &= "Master"

        Using cn As New DatabaseConnection
            Using dbTxn = cn.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using Lcmd As New SqliteCommand("Delete from " & tblName & " where [ReportTechniqueLevel] = @ReportTechniqueLevel", cn.Connection, dbTxn)
                        Lcmd.CommandType = CommandType.Text
                        Try
                            Lcmd.Parameters.AddWithValue("@ReportTechniqueLevel", ReportTechniqueLevel.ToString)
                            Await Lcmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Lcmd)
                        End Try
                    End Using
                Else
                    Using Lcmd As New SqliteCommand("Update " & tblName & " Set RecordDeleted = 1 where [ReportTechniqueLevel] = @ReportTechniqueLevel", cn.Connection, dbTxn)
                        Lcmd.CommandType = CommandType.Text
                        Try
                            Lcmd.Parameters.AddWithValue("@ReportTechniqueLevel", ReportTechniqueLevel.ToString)
                            Await Lcmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Lcmd)
                        End Try
                    End Using
                End If
                dbTxn.Commit()
            End Using
        End Using
        Return reply
    End Function
    ''' <summary>
    ''' Does the same as the single delete for many keys in one statement, either removing the rows
    ''' or flagging them.
    ''' </summary>
    Public Async Function DeleteReportTechniqueLevelListToSyncAsync(RecordInSync As Boolean, syncReportTechniqueLevelGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim tblName As String = "tblReportTechniqueLevel"
        If UseMasterDatabase Then tblName &= "Master"

        Dim replySql As String = ""

        ' Builds a comma-separated list of quoted GUIDs for the IN clause. For two keys g1 and g2
        ' the result is 'g1','g2'; the check for an empty string keeps a leading comma off the
        ' first item.
        For Each ReportTechniqueLevel In syncReportTechniqueLevelGuids
            If replySql <> "" Then replySql &= ","
            replySql &= "'" & ReportTechniqueLevel.ToString() & "'"
        Next


        Using cn As New DatabaseConnection
            Using dbTxn = cn.Connection.BeginTransaction(True)
                ' Like the single delete, a failed command is only recorded on the reply, and the
                ' transaction is still committed below.
                If RecordInSync = True Then
                    Using Lcmd As New SqliteCommand("Delete from " & tblName & " where [ReportTechniqueLevel] In (" & replySql & ")", cn.Connection, dbTxn)
                        Lcmd.CommandType = CommandType.Text
                        Try
                            Await Lcmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Lcmd)
                        End Try
                    End Using
                Else
                    Using Lcmd As New SqliteCommand("Update " & tblName & " Set RecordDeleted = 1 where [ReportTechniqueLevel] In (" & replySql & ")", cn.Connection, dbTxn)
                        Lcmd.CommandType = CommandType.Text
                        Try
                            Await Lcmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Lcmd)
                        End Try
                    End Using
                End If
                dbTxn.Commit()
            End Using
        End Using
        Return reply
    End Function
    ''' <summary>
    ''' Reads every row that is not soft-deleted and turns it into a lookup model. An optional
    ''' predicate narrows the rows, and it is pasted into the SQL as text, so column names must
    ''' carry the table prefix the other lookups add.
    ''' </summary>
    Public Async Function ReportTechniqueLevelLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKReportTechniqueLevelModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKReportTechniqueLevelModel)
        Dim ReportTechniqueLevelModels As New List(Of LKReportTechniqueLevelModel)
        Dim sql As String
        Dim tblName As String = "tblReportTechniqueLevel"
        If UseMasterDatabase Then tblName &= "Master"
        sql = ""
        ' The sort clause comes from the base class. When it is empty, rows are ordered by
        ' ReportTechnique.
        Dim sOrder As String = GetLookupListSortOrder()
        If sOrder = "" Then sOrder = "order by " & tblName & ".ReportTechnique"
        sql = LookupSQL()
        If Predicate = "" Then
            sql &= " where " & tblName & ".RecordDeleted = 0 " & sOrder
        Else
            ' The predicate is wrapped in parentheses so that an OR inside it cannot get around
            ' the deleted filter. For example, "a = 1 or b = 2" becomes "where (a = 1 or b = 2)
            ' and tbl.RecordDeleted = 0".
            sql &= " where (" & Predicate & ") and " & tblName & ".RecordDeleted = 0 " & sOrder
        End If
        Using cn As New DatabaseConnection
            ' No transaction is used here, because the lookup only reads.
            Using Lcmd As New SqliteCommand(sql, cn.Connection)
                Try
                    Lcmd.CommandType = CommandType.Text
                    Using LocalReader As SqliteDataReader = Await Lcmd.ExecuteReaderAsync
                        While LocalReader.Read
                            ReportTechniqueLevelModels.Add(ReadLookup(LocalReader))
                        End While
                    End Using
                    ' No matching rows gives an empty list, not Nothing, with the reply's default
                    ' success state.
                    reply.ModelList = ReportTechniqueLevelModels
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Lcmd)
                    Return reply
                End Try
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Finds one record by key through the general lookup. The GUID is formatted the same way the
    ''' writers store it, so the text comparison matches. A missing or soft-deleted record gives
    ''' Model = Nothing with no error set.
    ''' </summary>
    Public Async Function ReportTechniqueLevelLookupItemAsync(ReportTechniqueLevel As Guid) As Task(Of ServerLKModelReplyContext(Of LKReportTechniqueLevelModel))
        Dim reply As New ServerLKModelReplyContext(Of LKReportTechniqueLevelModel)
        Dim tblName As String = If(UseMasterDatabase, "tblReportTechniqueLevelMaster", "tblReportTechniqueLevel")
        Dim lkreply As ServerLKModelListReplyContext(Of LKReportTechniqueLevelModel) = Await ReportTechniqueLevelLookupAsync(String.Format(tblName & ".ReportTechniqueLevel = '{0}'", ReportTechniqueLevel))
        If lkreply.Success = True Then
            reply.Model = lkreply.ModelList.FirstOrDefault
        Else
            ' A failed lookup passes its error on through SetError, and Model is left unset.
            reply.SetError(lkreply.ErrorContext)
        End If
        Return reply
    End Function

    ''' <summary>
    ''' Returns every active record for one report level, using the same filtered and sorted lookup.
    ''' </summary>
    Public Async Function ReportTechniqueLevelLookupByReportLevelAsync(ReportLevel As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportTechniqueLevelModel))
        Dim tblName As String = If(UseMasterDatabase, "tblReportTechniqueLevelMaster", "tblReportTechniqueLevel")
        Return Await ReportTechniqueLevelLookupAsync($"{tblName}.ReportLevel = '{ReportLevel}'")
    End Function

    ''' <summary>
    ''' Returns every active record for one report technique. As with the method above, the GUID is
    ''' pasted straight into the predicate text.
    ''' </summary>
    Public Async Function ReportTechniqueLevelLookupByReportTechniqueAsync(ReportTechnique As Guid) As Task(Of ServerLKModelListReplyContext(Of LKReportTechniqueLevelModel))
        Dim tblName As String = If(UseMasterDatabase, "tblReportTechniqueLevelMaster", "tblReportTechniqueLevel")
        Return Await ReportTechniqueLevelLookupAsync($"{tblName}.ReportTechnique = '{ReportTechnique}'")
    End Function

#End Region

#Region "API"
    ''' <summary>
    ''' Pages through the server's records using Offset and Take, which default to the first 10,000.
    ''' The Boolean is written into the query string as "True" or "False".
    ''' </summary>
    Public Async Function GetReportTechniqueLevelModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ReportTechniqueLevelModel))
        Dim reply As ServerModelListReplyContext(Of ReportTechniqueLevelModel)
        Dim parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the rest of the method run without going back to the caller's
        ' synchronization context. The other API methods below do the same.
        reply = Await GetModelListAsync(Of ReportTechniqueLevelModel)("ReportTechniqueLevel/GetReportTechniqueLevelModelList", parameters).ConfigureAwait(False)
        Return reply
    End Function
    ''' <summary>
    ''' Fetches a single model from the server by key. The query string holds only the key, as
    ''' ReportTechniqueLevel=&lt;guid&gt;.
    ''' </summary>
    Public Async Function GetReportTechniqueLevelModelAsync(ReportTechniqueLevel As Guid) As Task(Of ServerModelReplyContext(Of ReportTechniqueLevelModel))
        Dim reply As ServerModelReplyContext(Of ReportTechniqueLevelModel)

        Dim parameters As String = $"ReportTechniqueLevel={ReportTechniqueLevel}"
        reply = Await GetModelAsync(Of ReportTechniqueLevelModel)("ReportTechniqueLevel", parameters).ConfigureAwait(False)

        Return reply
    End Function

    ''' <summary>
    ''' Asks the server for all models tied to one report level. The local database is not read or
    ''' changed here.
    ''' </summary>
    Public Async Function GetReportTechniqueLevelModelListByReportLevelAsync(ReportLevel As Guid) As Task(Of ServerModelListReplyContext(Of ReportTechniqueLevelModel))
        Dim reply As ServerModelListReplyContext(Of ReportTechniqueLevelModel)

        Dim parameters As String = $"ReportLevel={ReportLevel}"
        reply = Await GetModelListAsync(Of ReportTechniqueLevelModel)("ReportTechniqueLevel/GetReportTechniqueLevelModelListByReportLevel", parameters).ConfigureAwait(False)

        Return reply
    End Function

    ''' <summary>
    ''' Asks the server for all models tied to one report technique. The local database is not read
    ''' or changed here.
    ''' </summary>
    Public Async Function GetReportTechniqueLevelModelListByReportTechniqueAsync(ReportTechnique As Guid) As Task(Of ServerModelListReplyContext(Of ReportTechniqueLevelModel))
        Dim reply As ServerModelListReplyContext(Of ReportTechniqueLevelModel)

        Dim parameters As String = $"ReportTechnique={ReportTechnique}"
        reply = Await GetModelListAsync(Of ReportTechniqueLevelModel)("ReportTechniqueLevel/GetReportTechniqueLevelModelListByReportTechnique", parameters).ConfigureAwait(False)

        Return reply
    End Function


    ''' <summary>
    ''' Sends one model to the server.
    ''' </summary>
    Public Async Function UpdateReportTechniqueLevelModelAsync(ReportTechniqueLevelModel As ReportTechniqueLevelModel) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext
        reply = Await UpdateModelAsync(Of ReportTechniqueLevelModel)("ReportTechniqueLevel", ReportTechniqueLevelModel).ConfigureAwait(False)

        ' Change tracking is cleared only after the server accepts the model, so a failed send
        ' leaves it marked as changed and a later call will send it again.
        If reply.Success Then ReportTechniqueLevelModel.AcceptAllChanges()
        Return reply
    End Function
    ''' <summary>
    ''' Sends only the models that are added, modified or deleted. Unchanged models in the list are
    ''' skipped and keep their tracking state.
    ''' </summary>
    Public Async Function UpdateReportTechniqueLevelModelListAsync(ReportTechniqueLevelModels As List(Of ReportTechniqueLevelModel)) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext
        ' An empty input list skips the server call completely and returns a new default reply.
        If ReportTechniqueLevelModels.Count > 0 Then
            Dim ReportTechniqueLevelsToUpdate = ReportTechniqueLevelModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            reply = Await UpdateModelListAsync(Of ReportTechniqueLevelModel)("ReportTechniqueLevel", ReportTechniqueLevelsToUpdate).ConfigureAwait(False)
            If reply.Success Then
                ' Only the models that were actually sent have their changes accepted, and only
                ' when the whole list call succeeded.
                For Each m In ReportTechniqueLevelsToUpdate
                    m.AcceptAllChanges()
                Next
            End If
        Else
            reply = New ServerReplyContext
        End If
        Return reply
    End Function


    ''' <summary>
    ''' Fetches one page of server records to apply locally, using the last sync time, paging,
    ''' customer, owner and split mode. The reply is a lookup-list context holding full models,
    ''' ready to be passed to UpdateReportTechniqueLevelListToSyncAsync.
    ''' </summary>
    Public Async Function GetReportTechniqueLevelToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ReportTechniqueLevelModel))
        Dim reply As ServerLKModelListReplyContext(Of ReportTechniqueLevelModel)
        reply = Await GetToSyncAsync(Of ReportTechniqueLevelModel)("ReportTechniqueLevel", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
        Return reply
    End Function

#End Region

End Class
