' Keeps event extras in a local SQLite table and relays reads and writes for them to the server
' API. The table is tblEventExtra, or tblEventExtraMaster when UseMasterDatabase is set, and every
' local method rebuilds that name from the flag, so the flag must be set through a constructor
' before any call. ValidateLocalTable creates or recreates the table first. The sync methods then
' upsert or delete rows inside one transaction per call, and the lookup methods read rows back
' through ReadLookup while hiding any row marked RecordDeleted. Guid columns are written as
' Guid.ToString text, which is why the lookup predicates compare against quoted Guid strings, and
' server calls go through the base helpers with a route and a query string.
Imports System.Data.Common
Imports System.Web
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Public Class EventExtraProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' The parameterless form leaves UseMasterDatabase, APIKey and UseUnauthorisedAPIService at the
    ''' values the base class starts with.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the overload without a key,
    ''' so picking an overload also picks that flag unless it is passed explicitly.
    ''' </summary>
    Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Overload for callers that have no API key; APIKey is left unset.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table already existed at the expected version, and False
    ''' when it had to be created or rebuilt; on any failing step Success is False and that step's
    ''' error is passed back.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim sReply = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim ObjectName = "tblEventExtra"
        If UseMasterDatabase Then ObjectName += "Master"
        Using dbc = New DatabaseConnection
            ' Expected schema version of the local table; raising it makes every existing copy
            ' fail the check below and be dropped and rebuilt from
            ' EventExtraModel.GetCreateSQLite.
            Dim ObjectVersionNo As Integer = 1
            Dim LocalObjVersionNoReply = LocalDatabase.GetLocalObjectVersionNo(ObjectName, dbc.Connection)
            ' A failed version read is converted to a Boolean reply with ReplyObject False so it
            ' fits this method's return type.
            If Not LocalObjVersionNoReply.Success Then Return LocalObjVersionNoReply.AsServerObjectReplyContext(False)
            Dim TableExistsReply = LocalDatabase.TableExists(ObjectName, dbc.Connection)
            If Not TableExistsReply.Success Then Return TableExistsReply

            ' Rebuild when the stored version differs or the table is missing, e.g. stored version
            ' 0 with an existing table gives drop then create, while version 1 with no table skips
            ' the drop and only creates.
            If LocalObjVersionNoReply.ReplyObject <> ObjectVersionNo OrElse Not TableExistsReply.ReplyObject Then
                If TableExistsReply.ReplyObject Then
                    ' Dropping discards every local row, so the rebuilt table starts empty.
                    Dim DropTableReply = LocalDatabase.ExecuteLocalSQL("Drop table " & ObjectName & "", dbc.Connection)
                    If Not DropTableReply.Success Then
                        sReply.Success = False
                        sReply.ErrorContext = DropTableReply.ErrorContext
                        Return sReply
                    End If
                End If

                ' The create statements run in list order and the loop stops at the first failure,
                ' returning that statement's error.
                Dim SQLList As List(Of String) = EventExtraModel.GetCreateSQLite(UseMasterDatabase)
                For Each Statetment In SQLList
                    Dim CreateTableReply = LocalDatabase.ExecuteLocalSQL(Statetment, dbc.Connection)
                    If Not CreateTableReply.Success Then
                        sReply.Success = False
                        sReply.ErrorContext = CreateTableReply.ErrorContext
                        Return sReply
                    End If
                Next
                ' False tells the caller the table was freshly created rather than already
                ' current.
                sReply.ReplyObject = False
            End If
        End Using

        Return sReply
    End Function

    ''' <summary>
    ''' Maps one reader row to a lookup model. EventExtra, EventID and LedgerCode are read with CStr
    ''' and Guid.Parse, so those columns must hold Guid text and not NULL; VATCode is the only
    ''' column read through the nullable helper, and the rest are assigned straight from the reader.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKEventExtraModel
        Dim ReadItem As New LKEventExtraModel With {
                            .EventExtra = Guid.Parse(CStr(sdr("EventExtra"))),
                            .EventExtraDsc = sdr("EventExtraDsc"),
                            .EventExtraInfo = sdr("EventExtraInfo"),
                            .EventID = Guid.Parse(CStr(sdr("EventID"))),
                            .EventExtraTags = sdr("EventExtraTags"),
                            .EventExtraFee = sdr("EventExtraFee"),
                            .LedgerCode = Guid.Parse(CStr(sdr("LedgerCode"))),
                            .VATCode = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("VATCode"), "Guid"),
                            .SelectionGroup = sdr("SelectionGroup"),
                            .Capacity = sdr("Capacity"),
                            .Position = sdr("Position")
                        }
        Return ReadItem
    End Function

    ''' <summary>
    ''' Base select for the lookups, to which callers append the where and order by clauses, e.g.
    ''' with UseMasterDatabase True it returns Select * from tblEventExtraMaster.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim ViewName = "tblEventExtra"
        If UseMasterDatabase Then ViewName += "Master"
        Return "Select * from " & ViewName & ""
    End Function

    ''' <summary>
    ''' Asks the server for availability of one extra; the query string is EventExtra= followed by
    ''' the Guid in its default hyphenated form.
    ''' </summary>
    Async Function SelectAvailabilityAsync(ByVal EventExtra As Guid) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.EventExtra_SelectAvailabilityModel))
        Dim prms = String.Format("EventExtra={0}", EventExtra)
        Return Await GetModelListAsync(Of Tortenix.Xperios.Models.EventExtra_SelectAvailabilityModel)("EventExtra/SelectAvailability", prms).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends only the models that are added, modified or deleted; an empty input list returns a new
    ''' reply without calling the server.
    ''' </summary>
    Async Function UpdateEventExtraModelListAsync(ByVal EventExtraModels As List(Of EventExtraModel)) As Task(Of ServerReplyContext)
        If EventExtraModels.Count > 0 Then
            Dim Modifications = EventExtraModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            ' A non-empty list with no changed models still makes the call, passing an empty
            ' Modifications list.
            Dim src = Await UpdateModelListAsync(Of EventExtraModel)("EventExtra", Modifications).ConfigureAwait(false)
            ' Change flags are reset only on success, so after a failure the same models are
            ' picked up again by the filter on the next call.
            If src.Success Then
                For Each m In Modifications
                    m.AcceptAllChanges() ' Mark them as Unchanged now - no action required
                Next
            End If
            Return src
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Fixes the route to EventExtra; paging follows Offset and Take, and the other arguments are
    ''' passed through unchanged.
    ''' </summary>
    Async Function GetEventExtraToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of EventExtraModel))
        Dim rc = Await GetToSyncAsync(Of EventExtraModel)("EventExtra", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

        Return rc
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so that the upsert logic lives only in
    ''' UpdateEventExtraListToSyncAsync.
    ''' </summary>
    Async Function UpdateEventExtraToSyncAsync(ByVal RecordInSync As Boolean, ByVal EventExtraModel As EventExtraModel) As Task(Of ServerReplyContext)
        Dim EventExtraModels As New List(Of EventExtraModel) From {EventExtraModel}
        Return Await UpdateEventExtraListToSyncAsync(RecordInSync, EventExtraModels)
    End Function

    ''' <summary>
    ''' Upserts every model into the local table inside one transaction, checking per model whether
    ''' the key exists and then running the UPDATE or the INSERT. RecordInSync True marks rows as
    ''' matching the server (ModifiedDateTime NULL, LastSyncDateTime now); False marks them as
    ''' locally changed (ModifiedDateTime now, LastSyncDateTime taken from the model).
    ''' </summary>
    Async Function UpdateEventExtraListToSyncAsync(ByVal RecordInSync As Boolean, ByVal EventExtraModels As List(Of EventExtraModel)) As Task(Of ServerReplyContext)
        Dim LocalServerReply As New ServerReplyContext()

        Dim TableName = "tblEventExtra"
        If UseMasterDatabase Then TableName += "Master"

        Using dbc As New DatabaseConnection()
            ' BeginTransaction(True) asks Microsoft.Data.Sqlite for a deferred transaction, so
            ' locks are taken only when the first statement runs.
            Using DbTransaction = dbc.Connection.BeginTransaction(True)
                ' The three commands are created once and reused for every model; their parameters
                ' are cleared at each use so values from the previous model never carry over.
                Using CheckRecordExistsCommand As New SqliteCommand("Select [EventExtra] from " & TableName & " where EventExtra = @EventExtra", dbc.Connection, DbTransaction)
                CheckRecordExistsCommand.CommandType = CommandType.Text

                Using UpdateCommand As New SqliteCommand("Update " & TableName & " Set [EventExtra] = @EventExtra,[EventExtraDsc] = @EventExtraDsc,[EventExtraInfo] = @EventExtraInfo,[EventID] = @EventID,[EventExtraTags] = @EventExtraTags,[EventExtraFee] = @EventExtraFee,[LedgerCode] = @LedgerCode,[VATCode] = @VATCode,[SelectionGroup] = @SelectionGroup,[Capacity] = @Capacity,[Position] = @Position,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [EventExtra]= @EventExtra", dbc.Connection, DbTransaction)
                UpdateCommand.CommandType = CommandType.Text

                Using InsertCommand As New SqliteCommand("Insert into " & TableName & "([EventExtra],[EventExtraDsc],[EventExtraInfo],[EventID],[EventExtraTags],[EventExtraFee],[LedgerCode],[VATCode],[SelectionGroup],[Capacity],[Position],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@EventExtra,@EventExtraDsc,@EventExtraInfo,@EventID,@EventExtraTags,@EventExtraFee,@LedgerCode,@VATCode,@SelectionGroup,@Capacity,@Position,@ModifiedDateTime,@LastSyncDateTime,0)", dbc.Connection, DbTransaction)
                InsertCommand.CommandType = CommandType.Text

                Try
                    For Each m In EventExtraModels
                        Dim CheckRecordExists As Boolean = False
                        CheckRecordExistsCommand.Parameters.Clear()
                        ' Keys are bound as Guid.ToString text, the same form the INSERT stores,
                        ' so the equality test compares like with like.
                        CheckRecordExistsCommand.Parameters.AddWithValue("@EventExtra", m.EventExtra.ToString)
                        Try
                            Using SQLiteReader = Await CheckRecordExistsCommand.ExecuteReaderAsync()
                                ' Any returned row means the key exists; the loop only drains the
                                ' reader.
                                While SQLiteReader.Read()
                                    CheckRecordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            LocalServerReply.Success = False
                            LocalServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            LocalServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckRecordExistsCommand)
                            ' Returning here, as the other error returns in this loop also do,
                            ' skips the Commit below, and disposing an uncommitted
                            ' SqliteTransaction rolls it back, so rows already written for earlier
                            ' models in the batch are not kept.
                            Return LocalServerReply
                        End Try

                        If CheckRecordExists Then
                            UpdateCommand.Parameters.Clear()

                            Try
                                UpdateCommand.Parameters.AddWithValue("@EventExtra", m.EventExtra.ToString)
                                UpdateCommand.Parameters.AddWithValue("@EventExtraDsc", m.EventExtraDsc)
                                UpdateCommand.Parameters.AddWithValue("@EventExtraInfo", m.EventExtraInfo)
                                UpdateCommand.Parameters.AddWithValue("@EventID", m.EventID.ToString)
                                UpdateCommand.Parameters.AddWithValue("@EventExtraTags", m.EventExtraTags)
                                UpdateCommand.Parameters.AddWithValue("@EventExtraFee", m.EventExtraFee)
                                UpdateCommand.Parameters.AddWithValue("@LedgerCode", m.LedgerCode.ToString)
                                ' VATCode is the only optional Guid, so it goes through
                                ' SetSQLiteNullable instead of ToString.
                                UpdateCommand.Parameters.AddWithValue("@VATCode", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(m.VATCode, "Guid"))
                                UpdateCommand.Parameters.AddWithValue("@SelectionGroup", m.SelectionGroup)
                                UpdateCommand.Parameters.AddWithValue("@Capacity", m.Capacity)
                                UpdateCommand.Parameters.AddWithValue("@Position", m.Position)
                                ' Timestamps are written from local time as yyyy-MM-dd
                                ' HH:mm:ss.fff text, whose string order matches time order down to
                                ' the millisecond.
                                If RecordInSync Then
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' Keeps the row's sync point at the model's own value, while
                                    ' ModifiedDateTime records the local edit.
                                    UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If
                                Await UpdateCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                LocalServerReply.Success = False
                                LocalServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                                LocalServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                                Return LocalServerReply
                            End Try
                        Else
                            Try
                                InsertCommand.Parameters.Clear()

                                ' Inserted rows always start with RecordDeleted 0, fixed in the
                                ' SQL text, so the lookups return them at once.
                                InsertCommand.Parameters.AddWithValue("@EventExtra", m.EventExtra.ToString)
                                InsertCommand.Parameters.AddWithValue("@EventExtraDsc", m.EventExtraDsc)
                                InsertCommand.Parameters.AddWithValue("@EventExtraInfo", m.EventExtraInfo)
                                InsertCommand.Parameters.AddWithValue("@EventID", m.EventID.ToString)
                                InsertCommand.Parameters.AddWithValue("@EventExtraTags", m.EventExtraTags)
                                InsertCommand.Parameters.AddWithValue("@EventExtraFee", m.EventExtraFee)
                                InsertCommand.Parameters.AddWithValue("@LedgerCode", m.LedgerCode.ToString)
                                InsertCommand.Parameters.AddWithValue("@VATCode", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(m.VATCode, "Guid"))
                                InsertCommand.Parameters.AddWithValue("@SelectionGroup", m.SelectionGroup)
                                InsertCommand.Parameters.AddWithValue("@Capacity", m.Capacity)
                                InsertCommand.Parameters.AddWithValue("@Position", m.Position)
                                ' Same timestamp rule as the UPDATE branch, so a row's state does
                                ' not depend on whether it was inserted or updated.
                                If RecordInSync Then
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If
                                Await InsertCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                LocalServerReply.Success = False
                                LocalServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                                LocalServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                                Return LocalServerReply
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    LocalServerReply.Success = False
                    LocalServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                    ' The outer handler catches failures outside the per-statement handlers and
                    ' attaches the connection string instead of a command dump.
                    LocalServerReply.ErrorContext.AdditionalInformation = "Connection String : " & dbc.Connection.ConnectionString
                    Return LocalServerReply
                End Try
                End Using
                End Using
                End Using
                ' Commit is reached only after every model succeeded; the commands have already
                ' been disposed by the Using blocks above it.
                DbTransaction.Commit()
            End Using
        End Using
        Return LocalServerReply
    End Function

    ''' <summary>
    ''' RecordInSync True deletes the row outright, while False only sets RecordDeleted to 1, so the
    ''' row stays in the table but the lookups, which filter on RecordDeleted = 0, stop returning
    ''' it.
    ''' </summary>
    Async Function DeleteEventExtraToSyncAsync(ByVal RecordInSync As Boolean, ByVal EventExtra As Guid) As Task(Of ServerReplyContext)
        Dim LocalServerReply As New ServerReplyContext()

        Dim TableName = "tblEventExtra"
        If UseMasterDatabase Then TableName += "Master"

        Using dbc As New DatabaseConnection
            Using DbTransaction = dbc.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [EventExtra] = @EventExtra", dbc.Connection, DbTransaction)
                        DeleteCommand.CommandType = CommandType.Text
                        Try
                            DeleteCommand.Parameters.AddWithValue("@EventExtra", EventExtra.ToString)
                            Await DeleteCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' The error is recorded but not returned, so Commit below still runs
                            ' and the caller learns of the failure only through Success and
                            ' ErrorContext.
                            LocalServerReply.Success = False
                            LocalServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            LocalServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try
                    End Using
                Else
                    Using UpdateCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [EventExtra] = @EventExtra", dbc.Connection, DbTransaction)
                        UpdateCommand.CommandType = CommandType.Text
                        Try
                            UpdateCommand.Parameters.AddWithValue("@EventExtra", EventExtra.ToString)
                            Await UpdateCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            LocalServerReply.Success = False
                            LocalServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            LocalServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        End Try
                    End Using
                End If
                DbTransaction.Commit()
            End Using
        End Using
        Return LocalServerReply
    End Function

    ''' <summary>
    ''' Applies the same two delete modes as DeleteEventExtraToSyncAsync to a set of keys in a
    ''' single statement.
    ''' </summary>
    Async Function DeleteEventExtraListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncEventExtraGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim LocalServerReply As New ServerReplyContext()

        Dim TableName = "tblEventExtra"
        If UseMasterDatabase Then TableName += "Master"
        Dim SQLGuidList = ""
        ' Builds a quoted, comma-separated IN list, e.g. two Guids g1 and g2 give 'g1','g2';
        ' Guid.ToString yields only hex digits and hyphens.
        For Each ID In syncEventExtraGuids
            If SQLGuidList <> "" Then SQLGuidList += ","
            SQLGuidList += "'" & ID.ToString & "'"
        Next

        Using dbc As New DatabaseConnection
            Using DbTransaction = dbc.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' No parameters are bound here; the keys travel inside the SQL text built
                    ' above.
                    Using DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [EventExtra] In (" & SQLGuidList & ")", dbc.Connection, DbTransaction)
                        DeleteCommand.CommandType = CommandType.Text
                        Try
                            Await DeleteCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            LocalServerReply.Success = False
                            LocalServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            LocalServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                        End Try
                    End Using
                Else
                    Using UpdateCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [EventExtra] In (" & SQLGuidList & ")", dbc.Connection, DbTransaction)
                        UpdateCommand.CommandType = CommandType.Text
                        Try
                            Await UpdateCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ' As in the single-key version, the catch does not return, so the
                            ' Commit below still runs after a failed statement.
                            LocalServerReply.Success = False
                            LocalServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                            LocalServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        End Try
                    End Using
                End If
                DbTransaction.Commit()
            End Using
        End Using
        Return LocalServerReply
    End Function

    ' Server side local proxy
    Async Function EventExtraLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKEventExtraModel))
        ' Lookup core used by the other lookup methods: it adds the RecordDeleted = 0 filter and
        ' an order, then reads every row through ReadLookup. With no predicate and no configured
        ' sort order the SQL is Select * from tblEventExtra where tblEventExtra.RecordDeleted = 0
        ' order by tblEventExtra.EventExtraDsc.
        Dim sReply As New ServerLKModelListReplyContext(Of LKEventExtraModel)
        Dim ObjectList As New List(Of LKEventExtraModel)
        Dim TableName = "tblEventExtra"
        If UseMasterDatabase Then TableName += "Master"
        Dim SortOrder = ""
        SortOrder = GetLookupListSortOrder()
        ' An empty sort order from GetLookupListSortOrder falls back to ordering by description.
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".EventExtraDsc"
        Dim SQL = LookupSQL()
        If Predicate = "" Then
            SQL += " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' The predicate is inserted as raw SQL inside parentheses, so an OR within it cannot
            ' get past the RecordDeleted filter; it must name columns with the table prefix, as
            ' the wrappers below do.
            SQL += " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If
        Using dbc As New DatabaseConnection
            Using sqc As New SqliteCommand(SQL, dbc.Connection)
                Try
                    sqc.CommandType = CommandType.Text
                    Using sdr = Await sqc.ExecuteReaderAsync()
                        While sdr.Read()
                            Dim ReadItem = ReadLookup(sdr)
                            ObjectList.Add(ReadItem)
                        End While
                    End Using
                    ' No matching rows is still a success, with an empty list.
                    sReply.ModelList = ObjectList
                    Return sReply
                Catch ex As Exception
                    sReply.Success = False
                    sReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' The command text is recorded so that the failing SQL, predicate included,
                    ' appears in the error details.
                    sReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqc)
                    Return sReply
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Single-key lookup built on EventExtraLookupAsync; a key that is missing or soft-deleted
    ''' gives a successful reply whose Model is Nothing.
    ''' </summary>
    Async Function EventExtraLookupItemAsync(ByVal EventExtra As Guid) As Task(Of ServerLKModelReplyContext(Of LKEventExtraModel))
        Dim sReply As New ServerLKModelReplyContext(Of LKEventExtraModel)
        Dim ViewName = ""
        If UseMasterDatabase Then
            ViewName = "tblEventExtraMaster"
        Else
            ViewName = "tblEventExtra"
        End If
        ' Compares the key column with the Guid in default text form, the same form the sync
        ' methods store.
        Dim lksReply = Await EventExtraLookupAsync(String.Format(ViewName & ".EventExtra = '{0}'", EventExtra))
        If lksReply.Success Then
            sReply.Model = lksReply.ModelList.FirstOrDefault
        Else
            sReply.SetError(lksReply.ErrorContext)
        End If
        Return sReply
    End Function

    ''' <summary>
    ''' Returns every non-deleted extra of one event, in lookup sort order.
    ''' </summary>
    Async Function EventExtraLookupByEventIDAsync(ByVal EventID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventExtraModel))
        Dim ViewName = ""
        If UseMasterDatabase Then
            ViewName = "tblEventExtraMaster"
        Else
            ViewName = "tblEventExtra"
        End If
        Return Await EventExtraLookupAsync(String.Format("{0}.EventID = '{1}'", ViewName, EventID))
    End Function

    ''' <summary>
    ''' Same pattern as the EventID lookup, filtering on the ledger code column.
    ''' </summary>
    Async Function EventExtraLookupByLedgerCodeAsync(ByVal LedgerCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventExtraModel))
        Dim ViewName = ""
        If UseMasterDatabase Then
            ViewName = "tblEventExtraMaster"
        Else
            ViewName = "tblEventExtra"
        End If
        Return Await EventExtraLookupAsync(String.Format("{0}.LedgerCode = '{1}'", ViewName, LedgerCode))
    End Function

    ''' <summary>
    ''' Same pattern again; a row whose VATCode is NULL never matches this predicate.
    ''' </summary>
    Async Function EventExtraLookupByVATCodeAsync(ByVal VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKEventExtraModel))
        Dim ViewName = ""
        If UseMasterDatabase Then
            ViewName = "tblEventExtraMaster"
        Else
            ViewName = "tblEventExtra"
        End If
        Return Await EventExtraLookupAsync(String.Format("{0}.VATCode = '{1}'", ViewName, VATCode))
    End Function

    ' Client side proxy Partial - None of these routines run on the server

    ' Model Functions - for selection Views e.g. tblClub,tblPerson, etc.

    ' Get records by Unique Key

    ' GetEventExtraModelList - Get All records (optionally include archived)
    Async Function GetEventExtraModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of EventExtraModel))
        ' With the defaults the query string is IncludeArchive=False&Offset=0&Take=10000, since a
        ' Boolean formats as False or True.
        Dim prms = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of EventExtraModel)("EventExtra/GetEventExtraModelList", prms).ConfigureAwait(False)
    End Function

    ' GetEventExtraModel - Return single record by Unique Key
    Async Function GetEventExtraModelAsync(ByVal EventExtra As Guid) As Task(Of ServerModelReplyContext(Of EventExtraModel))
        Dim prms = String.Format("EventExtra={0}", EventExtra)
        ' The single record uses the bare EventExtra route, while the list calls add an action
        ' name to it.
        Return Await GetModelAsync(Of EventExtraModel)("EventExtra", prms).ConfigureAwait(False)
    End Function

    ' Views by Foreign Keys

    ' GetEventExtraModelListByEventID - Return list filtered by EventID
    Async Function GetEventExtraModelListByEventIDAsync(ByVal EventID As Guid) As Task(Of ServerModelListReplyContext(Of EventExtraModel))
        ' Each foreign-key variant sends one Guid to its own server route, and the filtering
        ' happens on the server, not against the local table.
        Dim prms = String.Format("EventID={0}", EventID)
        Return Await GetModelListAsync(Of EventExtraModel)("EventExtra/GetEventExtraModelListByEventID", prms).ConfigureAwait(False)
    End Function

    ' GetEventExtraModelListByLedgerCode - Return list filtered by LedgerCode
    Async Function GetEventExtraModelListByLedgerCodeAsync(ByVal LedgerCode As Guid) As Task(Of ServerModelListReplyContext(Of EventExtraModel))
        Dim prms = String.Format("LedgerCode={0}", LedgerCode)
        Return Await GetModelListAsync(Of EventExtraModel)("EventExtra/GetEventExtraModelListByLedgerCode", prms).ConfigureAwait(False)
    End Function

    ' GetEventExtraModelListByVATCode - Return list filtered by VATCode
    Async Function GetEventExtraModelListByVATCodeAsync(ByVal VATCode As Guid) As Task(Of ServerModelListReplyContext(Of EventExtraModel))
        Dim prms = String.Format("VATCode={0}", VATCode)
        Return Await GetModelListAsync(Of EventExtraModel)("EventExtra/GetEventExtraModelListByVATCode", prms).ConfigureAwait(False)
    End Function

    ' UpdateEventExtraModelAsync -  update a single record
    Async Function UpdateEventExtraModelAsync(ByVal EventExtraModel As EventExtraModel) As Task(Of ServerReplyContext)

        ' Unlike the list version, the model is sent whether or not it has changes.
        Dim src = Await UpdateModelAsync(Of EventExtraModel)("EventExtra", EventExtraModel).ConfigureAwait(False)
        If src.Success Then
            EventExtraModel.AcceptAllChanges() ' Mark them as Unchanged now - no action required
        End If
        Return src

    End Function

End Class
