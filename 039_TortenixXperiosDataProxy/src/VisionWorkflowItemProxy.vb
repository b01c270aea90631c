' Keeps a local SQLite table of workflow item records and also forwards model reads and writes to
' server calls inherited from TortenixBaseProxy. UseMasterDatabase, set by the constructors, picks
' the table for every local method: tblVisionWorkflowItem, or tblVisionWorkflowItemMaster when it
' is True. ValidateLocalTable creates or rebuilds that table. The To Sync methods upsert and
' delete rows, with one transaction per call. The lookup methods append a predicate, the
' RecordDeleted filter and a sort order to LookupSQL and turn each row into a model through
' ReadLookup, while the Model Proxy methods build a query string and pass it with an endpoint name
' to the base class.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class VisionWorkflowItemProxy
  Inherits TortenixBaseProxy


  ''' <summary>
  ''' Assigns nothing, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep the values
  ''' they had before construction.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Unlike the Boolean-only overload, this one assigns APIKey and defaults
  ''' UseUnauthorisedAPIService to True.
  ''' </summary>
  Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Leaves APIKey unassigned, and defaults UseUnauthorisedAPIService to False, the opposite of the
  ''' key overload.
  ''' </summary>
  Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
  End Sub

#Region "Local Database"

  ''' <summary>
  ''' ReplyObject True means the table already existed at the expected version and nothing changed.
  ''' False means it was dropped and/or created during this call. On any failed step Success is
  ''' False and the reply carries that step's error context. Example: an existing table with a
  ''' stored version other than 1 is dropped, each create statement runs in order, and the reply
  ''' comes back with ReplyObject False.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
    Dim _returnValue As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    Dim _localTableName As String = "tblVisionWorkflowItem"

    If UseMasterDatabase Then _localTableName &= "Master"


    Using CN As New DatabaseConnection
      ' Compared with the stored version. Any other number forces the table to be dropped and
      ' re-created, which discards its local rows.
      Dim expectedVersionNo As Integer = 1
      Dim _versionNoReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(_localTableName, CN.Connection)
      If _versionNoReply.Success = False Then
        ' Converts the failed Integer reply into the Boolean reply type, passing False, so the
        ' caller still receives the version lookup's error.
        _returnValue = _versionNoReply.AsServerObjectReplyContext(False)
        Return _returnValue
      End If
      Dim _existsReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(_localTableName, CN.Connection)
      If _existsReply.Success = False Then
        Return _existsReply
      End If
      ' A rebuild happens when the version differs or when the table is missing. A missing table
      ' with a matching version number still goes through creation.
      If _versionNoReply.ReplyObject <> expectedVersionNo OrElse _existsReply.ReplyObject = False Then
        Dim sqlCommands As List(Of String)
        ' The drop runs only for an existing table, so a first run does not fail on dropping a
        ' table that is not there.
        If _existsReply.ReplyObject Then
          Dim _dropReply = LocalDatabase.ExecuteLocalSQL($"Drop table {_localTableName}", CN.Connection)
          If _dropReply.Success = False Then
            _returnValue.Success = False
            _returnValue.ErrorContext = _dropReply.ErrorContext
            Return _returnValue
          End If
        End If

        ' GetCreateSQLite returns a list of statements that run in order on the open connection.
        ' The loop stops at the first one that fails, and no transaction wraps these statements.
        sqlCommands = VisionWorkflowItemModel.GetCreateSQLite(UseMasterDatabase)
        For Each sql As String In sqlCommands
          Dim _createReply = LocalDatabase.ExecuteLocalSQL(sql, CN.Connection)
          If _createReply.Success = False Then
            _returnValue.Success = False
            _returnValue.ErrorContext = _createReply.ErrorContext
            Return _returnValue
          End If
        Next

        ' Tells the caller that the table was built in this call rather than found valid.
        _returnValue.ReplyObject = False
      End If
    End Using

    Return _returnValue
  End Function

  ''' <summary>
  ''' VisionWorkflowItemLookupAsync calls this for each row. The column names read here must match
  ''' those returned by the Select * in LookupSQL.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKVisionWorkflowItemModel
    ' GUID columns are stored as text and parsed back. TortenixForm, VisionObservation and
    ' Submitted may be NULL and go through ReadSQLiteNullable. The other columns are assigned
    ' directly, so a NULL in any of them fails the conversion.
    Return New LKVisionWorkflowItemModel With {.VisionWorkflowItem = Guid.Parse(sdr("VisionWorkflowItem")),
                                               .VisionWorkflow = Guid.Parse(sdr("VisionWorkflow")),
                                               .VisionWorkflowItemDsc = sdr("VisionWorkflowItemDsc"),
                                               .VisionWorkflowItemNo = sdr("VisionWorkflowItemNo"),
                                               .VisionWorkflowItemPredecessor = sdr("VisionWorkflowItemPredecessor"),
                                               .VisionWorkflowItemType = sdr("VisionWorkflowItemType"),
                                               .TortenixForm = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TortenixForm"), "Guid"),
                                               .VisionObservation = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("VisionObservation"), "Guid"),
                                               .TaskDescription = sdr("TaskDescription"),
                                               .StartDateOffset = sdr("StartDateOffset"),
                                               .ResponsibilityOf = sdr("ResponsibilityOf"),
                                               .Mandatory = sdr("Mandatory"),
                                               .Duration = sdr("Duration"),
                                               .Submitted = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("Submitted"), "DateTime"),
                                               .Progress = sdr("Progress")}
  End Function

  ''' <summary>
  ''' Returns only the Select with no where clause; VisionWorkflowItemLookupAsync appends the
  ''' predicate, the RecordDeleted filter and the sort order. Example: with UseMasterDatabase True
  ''' the result is Select * from tblVisionWorkflowItemMaster.
  ''' </summary>
  Public Function LookupSQL() As String
    Dim _returnValue As String = "tblVisionWorkflowItem"

    If UseMasterDatabase Then _returnValue &= "Master"


    Return $"Select * from {_returnValue}"
  End Function

#Region "To Sync"

  ''' <summary>
  ''' Passes the entity name, paging values and date, customer, owner and split-mode arguments
  ''' unchanged to the inherited GetToSyncAsync.
  ''' </summary>
  Public Async Function GetVisionWorkflowItemToSyncAsync(ByVal LastSyncDateTime As DateTime, _
Offset As Integer, Take As Integer, _
CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of VisionWorkflowItemModel))
    Return Await GetToSyncAsync(Of VisionWorkflowItemModel)("VisionWorkflowItem", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Wraps the single model in a one-item list, so single and batch updates share the same
  ''' transaction and upsert logic.
  ''' </summary>
  Public Async Function UpdateVisionWorkflowItemToSyncAsync(RecordInSync As Boolean, VisionWorkflowItemModel As VisionWorkflowItemModel) As Task(Of ServerReplyContext)
    Return Await UpdateVisionWorkflowItemListToSyncAsync(RecordInSync, New List(Of VisionWorkflowItemModel) From {VisionWorkflowItemModel})
  End Function

  ''' <summary>
  ''' Upserts each model into the local table. A Select by key decides whether the update or the
  ''' insert command runs. Both commands are built once, and their parameters are cleared and added
  ''' again for each record. Timestamps are written as text in yyyy-MM-dd HH:mm:ss.fff form, so they
  ''' sort as text in time order.
  ''' </summary>
  Public Async Function UpdateVisionWorkflowItemListToSyncAsync(RecordInSync As Boolean, VisionWorkflowItemModels As List(Of VisionWorkflowItemModel)) As Task(Of ServerReplyContext)
    Dim _returnValue As New ServerReplyContext
    Dim insertQuery As SqliteCommand
    Dim updateQuery As SqliteCommand
    Dim tableName As String = "tblVisionWorkflowItem"

    If UseMasterDatabase Then tableName &= "Master"

    Using CN As New DatabaseConnection
      ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so SQLite takes
      ' its locks at the first read or write instead of at once.
      Using SQLTransaction As SqliteTransaction = CN.Connection.BeginTransaction(True)
        'Check Exists
        Dim checkQuery As New SqliteCommand($"Select [VisionWorkflowItem] from {tableName} where VisionWorkflowItem = @VisionWorkflowItem", CN.Connection, SQLTransaction)
        ' Only whether a row comes back matters; the read loop just sets _exist.
        checkQuery.CommandType = CommandType.Text

        ' The key column is also assigned from @VisionWorkflowItem, so it is rewritten with its
        ' own value. RecordDeleted is not in the Set list, so an update keeps any existing
        ' soft-delete flag.
        updateQuery = New SqliteCommand($"Update {tableName} Set [VisionWorkflowItem] = @VisionWorkflowItem,[VisionWorkflow] = @VisionWorkflow,[VisionWorkflowItemDsc] = @VisionWorkflowItemDsc,[VisionWorkflowItemNo] = @VisionWorkflowItemNo,[VisionWorkflowItemPredecessor] = @VisionWorkflowItemPredecessor,[VisionWorkflowItemType] = @VisionWorkflowItemType,[TortenixForm] = @TortenixForm,[VisionObservation] = @VisionObservation,[TaskDescription] = @TaskDescription,[StartDateOffset] = @StartDateOffset,[ResponsibilityOf] = @ResponsibilityOf,[Mandatory] = @Mandatory,[Duration] = @Duration,[Submitted] = @Submitted,[Progress] = @Progress,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionWorkflowItem]= @VisionWorkflowItem", CN.Connection, SQLTransaction)

        updateQuery.CommandType = CommandType.Text

        ' New rows always start with RecordDeleted = 0, which makes them visible to the lookups.
        insertQuery = New SqliteCommand($"Insert into {tableName}([VisionWorkflowItem],[VisionWorkflow],[VisionWorkflowItemDsc],[VisionWorkflowItemNo],[VisionWorkflowItemPredecessor],[VisionWorkflowItemType],[TortenixForm],[VisionObservation],[TaskDescription],[StartDateOffset],[ResponsibilityOf],[Mandatory],[Duration],[Submitted],[Progress],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionWorkflowItem,@VisionWorkflow,@VisionWorkflowItemDsc,@VisionWorkflowItemNo,@VisionWorkflowItemPredecessor,@VisionWorkflowItemType,@TortenixForm,@VisionObservation,@TaskDescription,@StartDateOffset,@ResponsibilityOf,@Mandatory,@Duration,@Submitted,@Progress,@ModifiedDateTime,@LastSyncDateTime,0)", CN.Connection, SQLTransaction)

        insertQuery.CommandType = CommandType.Text

        Try
          For Each _record In VisionWorkflowItemModels
            Dim _exist As Boolean = False
            ' Parameters are cleared for each record because the same command object serves the
            ' whole list.
            checkQuery.Parameters.Clear()
            ' GUIDs are bound in their string form, matching how ReadLookup parses the key column
            ' back with Guid.Parse.
            checkQuery.Parameters.AddWithValue("@VisionWorkflowItem", _record.VisionWorkflowItem.ToString())
            Try
              Using sdr = Await checkQuery.ExecuteReaderAsync()
                While sdr.Read()
                  _exist = True
                End While
              End Using
            Catch ex As Exception
              _returnValue.Success = False
              _returnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              _returnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(checkQuery)
              Return _returnValue
            End Try
            ' GoTo skips the update block for a new key. After a successful update, GoTo EndProc
            ' skips the insert block, so each record runs exactly one of the two.
            If _exist = False Then ' Insert
              GoTo InsertRecord
            End If
            updateQuery.Parameters.Clear()

            Try
              updateQuery.Parameters.AddWithValue("@VisionWorkflowItem", _record.VisionWorkflowItem.ToString())
              updateQuery.Parameters.AddWithValue("@VisionWorkflow", _record.VisionWorkflow.ToString())
              updateQuery.Parameters.AddWithValue("@VisionWorkflowItemDsc", _record.VisionWorkflowItemDsc)
              updateQuery.Parameters.AddWithValue("@VisionWorkflowItemNo", _record.VisionWorkflowItemNo)
              updateQuery.Parameters.AddWithValue("@VisionWorkflowItemPredecessor", _record.VisionWorkflowItemPredecessor)
              updateQuery.Parameters.AddWithValue("@VisionWorkflowItemType", _record.VisionWorkflowItemType)
              ' SetSQLiteNullable converts the optional values for storage. It is the counterpart
              ' of ReadSQLiteNullable in ReadLookup.
              updateQuery.Parameters.AddWithValue("@TortenixForm", CoreFunctions.SetSQLiteNullable(_record.TortenixForm, "Guid"))
              updateQuery.Parameters.AddWithValue("@VisionObservation", CoreFunctions.SetSQLiteNullable(_record.VisionObservation, "Guid"))
              updateQuery.Parameters.AddWithValue("@TaskDescription", _record.TaskDescription)
              updateQuery.Parameters.AddWithValue("@StartDateOffset", _record.StartDateOffset)
              updateQuery.Parameters.AddWithValue("@ResponsibilityOf", _record.ResponsibilityOf)
              updateQuery.Parameters.AddWithValue("@Mandatory", _record.Mandatory)
              updateQuery.Parameters.AddWithValue("@Duration", _record.Duration)
              updateQuery.Parameters.AddWithValue("@Submitted", CoreFunctions.SetSQLiteNullable(_record.Submitted, "DateTime"))
              updateQuery.Parameters.AddWithValue("@Progress", _record.Progress)

              ' RecordInSync True means the row now matches the server, so ModifiedDateTime is
              ' cleared and LastSyncDateTime is set to now. False marks a local change:
              ' ModifiedDateTime is set to now and the model's own LastSyncDateTime is kept.
              If RecordInSync = True Then
                updateQuery.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                ' DateTime.Now is local machine time, formatted down to milliseconds.
                updateQuery.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
              Else
                updateQuery.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                updateQuery.Parameters.AddWithValue("@LastSyncDateTime", $"{_record.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
              End If

              ' The affected-row count is not checked; the existence check just above found a row
              ' with this key.
              Await updateQuery.ExecuteNonQueryAsync()
            Catch ex As Exception
              _returnValue.Success = False
              _returnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              _returnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateQuery)
              Return _returnValue
            End Try
            GoTo EndProc
InsertRecord:
            Try
              ' Reached only through GoTo InsertRecord, when the check found no row with this key.
              insertQuery.Parameters.Clear()
              insertQuery.Parameters.AddWithValue("@VisionWorkflowItem", _record.VisionWorkflowItem.ToString())
              insertQuery.Parameters.AddWithValue("@VisionWorkflow", _record.VisionWorkflow.ToString())
              insertQuery.Parameters.AddWithValue("@VisionWorkflowItemDsc", _record.VisionWorkflowItemDsc)
              insertQuery.Parameters.AddWithValue("@VisionWorkflowItemNo", _record.VisionWorkflowItemNo)
              insertQuery.Parameters.AddWithValue("@VisionWorkflowItemPredecessor", _record.VisionWorkflowItemPredecessor)
              insertQuery.Parameters.AddWithValue("@VisionWorkflowItemType", _record.VisionWorkflowItemType)
              insertQuery.Parameters.AddWithValue("@TortenixForm", CoreFunctions.SetSQLiteNullable(_record.TortenixForm, "Guid"))
              insertQuery.Parameters.AddWithValue("@VisionObservation", CoreFunctions.SetSQLiteNullable(_record.VisionObservation, "Guid"))
              insertQuery.Parameters.AddWithValue("@TaskDescription", _record.TaskDescription)
              insertQuery.Parameters.AddWithValue("@StartDateOffset", _record.StartDateOffset)
              insertQuery.Parameters.AddWithValue("@ResponsibilityOf", _record.ResponsibilityOf)
              insertQuery.Parameters.AddWithValue("@Mandatory", _record.Mandatory)
              insertQuery.Parameters.AddWithValue("@Duration", _record.Duration)
              insertQuery.Parameters.AddWithValue("@Submitted", CoreFunctions.SetSQLiteNullable(_record.Submitted, "DateTime"))
              insertQuery.Parameters.AddWithValue("@Progress", _record.Progress)
              ' Same timestamp rule as the update branch, applied to the new row.
              If RecordInSync = True Then
                insertQuery.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                insertQuery.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
              Else
                insertQuery.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                insertQuery.Parameters.AddWithValue("@LastSyncDateTime", $"{_record.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
              End If

              Await insertQuery.ExecuteNonQueryAsync()
            Catch ex As Exception
              _returnValue.Success = False
              _returnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              _returnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertQuery)
              Return _returnValue
            End Try
' Both paths meet here before the loop moves on to the next record.
EndProc:
          Next
        Catch ex As Exception
          ' Catches errors the per-command handlers do not, such as a Nothing list. Instead of a
          ' command dump, it records the connection string.
          _returnValue.Success = False
          _returnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          _returnValue.ErrorContext.AdditionalInformation = "Connection String : " & CN.Connection.ConnectionString
          Return _returnValue
        End Try
        ' A check, update or insert failure returns before this Commit, and disposing
        ' the uncommitted transaction rolls back every record of the call.
        SQLTransaction.Commit()
      End Using
    End Using
    ' Reached only after Commit, with no handler having marked the reply as failed.
    Return _returnValue
  End Function

  ''' <summary>
  ''' RecordInSync True removes the row outright. False only sets RecordDeleted = 1, so the lookups,
  ''' which filter on RecordDeleted = 0, stop returning it while the row stays in the table. A key
  ''' with no matching row changes nothing and raises no error.
  ''' </summary>
  Public Async Function DeleteVisionWorkflowItemToSyncAsync(RecordInSync As Boolean, VisionWorkflowItem As Guid) As Task(Of ServerReplyContext)
    Dim _returnValue As New ServerReplyContext
    Dim _tableName As String = "tblVisionWorkflowItem"
    If UseMasterDatabase Then _tableName &= "Master"

    Using CN As New DatabaseConnection
      Using SQLTransaction As SqliteTransaction = CN.Connection.BeginTransaction(True)
        If RecordInSync = True Then
          Using _deleteQuery As New SqliteCommand($"Delete from {_tableName} where [VisionWorkflowItem] = @VisionWorkflowItem", CN.Connection, SQLTransaction)
            _deleteQuery.CommandType = CommandType.Text

            Try
              _deleteQuery.Parameters.AddWithValue("@VisionWorkflowItem", VisionWorkflowItem.ToString())
              Await _deleteQuery.ExecuteNonQueryAsync
            Catch ex As Exception
              _returnValue.Success = False
              _returnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              _returnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_deleteQuery)
            End Try
          End Using
        Else
          Using _updateQuery As New SqliteCommand($"Update {_tableName} Set RecordDeleted = 1 where [VisionWorkflowItem] = @VisionWorkflowItem", CN.Connection, SQLTransaction)
            _updateQuery.CommandType = CommandType.Text

            Try
              _updateQuery.Parameters.AddWithValue("@VisionWorkflowItem", VisionWorkflowItem.ToString())
              Await _updateQuery.ExecuteNonQueryAsync
            Catch ex As Exception
              _returnValue.Success = False
              _returnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              _returnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_updateQuery)
            End Try
          End Using
        End If

        SQLTransaction.Commit()
      End Using
    End Using
    Return _returnValue
  End Function

  ''' <summary>
  ''' Batch version of the delete: the GUIDs are joined into a single In clause, and the
  ''' RecordInSync rule matches the single-record delete. Example: two GUIDs a and b give where
  ''' [VisionWorkflowItem] In ('a','b').
  ''' </summary>
  Public Async Function DeleteVisionWorkflowItemListToSyncAsync(RecordInSync As Boolean, syncVisionWorkflowItemGuids As List(Of Guid)) As Task(Of ServerReplyContext)
    Dim _returnValue As New ServerReplyContext
    Dim _deleteQuery As SqliteCommand
    Dim _tableName As String = "tblVisionWorkflowItem"
    Dim _guidList As String
    If UseMasterDatabase Then _tableName &= "Master"

    _guidList = ""
    For Each _sg In syncVisionWorkflowItemGuids
      ' The comma goes before every value after the first, so the list has no leading or trailing
      ' separator.
      If _guidList <> "" Then _guidList &= ","
      _guidList &= $"'{_sg.ToString}'"
    Next

    Using CN As New DatabaseConnection
      Using SQLTransaction As SqliteTransaction = CN.Connection.BeginTransaction(True)

        If RecordInSync = True Then
          ' The same transaction and a single statement cover every listed key.
          _deleteQuery = New SqliteCommand($"Delete from {_tableName} where [VisionWorkflowItem] In ({_guidList})", CN.Connection, SQLTransaction)
        Else
          _deleteQuery = New SqliteCommand($"Update {_tableName} Set RecordDeleted = 1 where [VisionWorkflowItem] In ({_guidList})", CN.Connection, SQLTransaction)
        End If
        _deleteQuery.CommandType = CommandType.Text

        Try
          Await _deleteQuery.ExecuteNonQueryAsync
        Catch ex As Exception
          _returnValue.Success = False
          _returnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          _returnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_deleteQuery)
        End Try

        SQLTransaction.Commit()
      End Using
    End Using

    Return _returnValue
  End Function

#End Region

  ''' <summary>
  ''' Appends to LookupSQL a where clause that joins the optional Predicate, wrapped in brackets so
  ''' its own Or terms stay together, with RecordDeleted = 0, followed by the sort order. The
  ''' predicate is SQL text inserted as given; the By... helpers qualify their columns with the
  ''' current table name. Example: with no predicate and the default order, the query is Select *
  ''' from tblVisionWorkflowItem where tblVisionWorkflowItem.RecordDeleted = 0 order by
  ''' tblVisionWorkflowItem.VisionWorkflow.
  ''' </summary>
  Public Async Function VisionWorkflowItemLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel))
    Dim _ModelReply As New ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel)
    Dim _returnList As New List(Of LKVisionWorkflowItemModel)
    Dim _lookupSQL As String
    Dim tableName As String = "tblVisionWorkflowItem"

    If UseMasterDatabase Then tableName &= "Master"

    _lookupSQL = ""
    ' When GetLookupListSortOrder returns an empty string, rows are ordered by the VisionWorkflow
    ' column instead.
    Dim SortOrder As String = GetLookupListSortOrder()
    If SortOrder = "" Then
      SortOrder = $"order by {tableName}.VisionWorkflow"
    End If
    _lookupSQL = LookupSQL()

    If Predicate = "" Then
      _lookupSQL &= $" where {tableName}.RecordDeleted = 0 {SortOrder}"
    Else
      _lookupSQL &= $" where ({Predicate}) and {tableName}.RecordDeleted = 0 {SortOrder}"
    End If

    Using CN As New DatabaseConnection
      ' A plain read on its own connection, with no transaction.
      Using _selectQuery As New SqliteCommand(_lookupSQL, CN.Connection)
        Try
          _selectQuery.CommandType = CommandType.Text
          Using sdr = Await _selectQuery.ExecuteReaderAsync()
            While sdr.Read
              _returnList.Add(VisionWorkflowItemProxy.ReadLookup(sdr))
            End While
          End Using
          ' A table with no live rows gives an empty list rather than Nothing.
          _ModelReply.ModelList = _returnList
          Return _ModelReply
        Catch ex As Exception
          _ModelReply.Success = False
          _ModelReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          _ModelReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_selectQuery)
          Return _ModelReply
        End Try


      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reuses the list lookup with a key predicate and takes the first row. When no live row matches,
  ''' Model is Nothing and no error is set. Soft-deleted rows are excluded by the lookup's
  ''' RecordDeleted filter.
  ''' </summary>
  Public Async Function VisionWorkflowItemLookupItemAsync(VisionWorkflowItem As Guid) As Task(Of ServerLKModelReplyContext(Of LKVisionWorkflowItemModel))
    Dim _ModelReply As New ServerLKModelReplyContext(Of LKVisionWorkflowItemModel)
    Dim tblName As String
    tblName = If(UseMasterDatabase, "tblVisionWorkflowItemMaster", "tblVisionWorkflowItem")
    ' String.Format renders the GUID in its default hyphenated form, which matches the text the
    ' sync methods store.
    Dim mr As ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel) = Await VisionWorkflowItemLookupAsync(String.Format(tblName & ".VisionWorkflowItem = '{0}'", VisionWorkflowItem))
    If mr.Success = True Then
      _ModelReply.Model = mr.ModelList.FirstOrDefault
    Else
      _ModelReply.SetError(mr.ErrorContext, "")
    End If
    Return _ModelReply
  End Function

  ''' <summary>
  ''' Returns every live item linked to the given form. The predicate compares stored GUID text, so
  ''' rows whose TortenixForm is NULL never match.
  ''' </summary>
  Public Async Function VisionWorkflowItemLookupByTortenixFormAsync(ByVal TortenixForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel))
    Dim tblName As String
    tblName = If(UseMasterDatabase, "tblVisionWorkflowItemMaster", "tblVisionWorkflowItem")
    Return Await VisionWorkflowItemLookupAsync(String.Format("{0}.TortenixForm = '{1}'", tblName, TortenixForm))
  End Function

  ''' <summary>
  ''' Same pattern as the form lookup, filtering on the VisionObservation column.
  ''' </summary>
  Public Async Function VisionWorkflowItemLookupByVisionObservationAsync(ByVal VisionObservation As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel))
    Dim tblName As String
    tblName = If(UseMasterDatabase, "tblVisionWorkflowItemMaster", "tblVisionWorkflowItem")
    Return Await VisionWorkflowItemLookupAsync(String.Format("{0}.VisionObservation = '{1}'", tblName, VisionObservation))
  End Function

  ''' <summary>
  ''' Returns every live item of one workflow, in the lookup's sort order.
  ''' </summary>
  Public Async Function VisionWorkflowItemLookupByVisionWorkflowAsync(ByVal VisionWorkflow As Guid) As Task(Of ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel))
    Dim tblName As String
    tblName = If(UseMasterDatabase, "tblVisionWorkflowItemMaster", "tblVisionWorkflowItem")
    Return Await VisionWorkflowItemLookupAsync(String.Format("{0}.VisionWorkflow = '{1}'", tblName, VisionWorkflow))
  End Function

#End Region

#Region "Model Proxy"

  ''' <summary>
  ''' Fetches the list from the server. IncludeArchive, Offset and Take are sent as query-string
  ''' values. Example: the defaults produce IncludeArchive=False&amp;Offset=0&amp;Take=10000.
  ''' </summary>
  Public Async Function GetVisionWorkflowItemModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000 _
                                                ) As Task(Of ServerModelListReplyContext(Of VisionWorkflowItemModel))
    Dim _urlObj As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetModelListAsync(Of VisionWorkflowItemModel)("VisionWorkflowItem/GetVisionWorkflowItemModelList", _urlObj).ConfigureAwait(False)
  End Function
  ''' <summary>
  ''' Passes the bare entity name rather than a controller/action path, with the key as the only
  ''' query value.
  ''' </summary>
  Public Async Function GetVisionWorkflowItemModelAsync(VisionWorkflowItem As Guid) As Task(Of ServerModelReplyContext(Of VisionWorkflowItemModel))
    Dim _urlObj As String = $"VisionWorkflowItem={VisionWorkflowItem}"
    Return Await GetModelAsync(Of VisionWorkflowItemModel)("VisionWorkflowItem", _urlObj).ConfigureAwait(False)

  End Function
  ''' <summary>
  ''' The three By... fetches differ only in the action name and in the single GUID filter sent in
  ''' the query string.
  ''' </summary>
  Public Async Function GetVisionWorkflowItemModelListByTortenixFormAsync(TortenixForm As Guid) As Task(Of ServerModelListReplyContext(Of VisionWorkflowItemModel))
    Dim _urlObj As String = $"TortenixForm={TortenixForm}"
    Return Await GetModelListAsync(Of VisionWorkflowItemModel)("VisionWorkflowItem/GetVisionWorkflowItemModelListByTortenixForm", _urlObj).ConfigureAwait(False)
  End Function
  Public Async Function GetVisionWorkflowItemModelListByVisionObservationAsync(VisionObservation As Guid) As Task(Of ServerModelListReplyContext(Of VisionWorkflowItemModel))
    Dim _urlObj As String = $"VisionObservation={VisionObservation}"
    Return Await GetModelListAsync(Of VisionWorkflowItemModel)("VisionWorkflowItem/GetVisionWorkflowItemModelListByVisionObservation", _urlObj).ConfigureAwait(False)
  End Function
  Public Async Function GetVisionWorkflowItemModelListByVisionWorkflowAsync(VisionWorkflow As Guid) As Task(Of ServerModelListReplyContext(Of VisionWorkflowItemModel))
    Dim _urlObj As String = $"VisionWorkflow={VisionWorkflow}"
    Return Await GetModelListAsync(Of VisionWorkflowItemModel)("VisionWorkflowItem/GetVisionWorkflowItemModelListByVisionWorkflow", _urlObj).ConfigureAwait(False)
  End Function
  ''' <summary>
  ''' AcceptAllChanges runs only on success, so a failed save leaves the model's change state as it
  ''' was.
  ''' </summary>
  Public Async Function UpdateVisionWorkflowItemModelAsync(VisionWorkflowItemModel As VisionWorkflowItemModel) As Task(Of ServerReplyContext)
    Dim _returnValue As ServerReplyContext = Await UpdateModelAsync("VisionWorkflowItem", VisionWorkflowItemModel).ConfigureAwait(False)
    If _returnValue.Success Then
      VisionWorkflowItemModel.AcceptAllChanges()
    End If
    Return _returnValue
  End Function

  ''' <summary>
  ''' Sends only models that are added, modified or deleted, and resets their change state after a
  ''' successful call; unchanged models are never sent. An empty input returns a new reply with no
  ''' server call. A non-empty list with no changed models still calls UpdateModelListAsync, with an
  ''' empty list.
  ''' </summary>
  Public Async Function UpdateVisionWorkflowItemModelListAsync(VisionWorkflowItemModels As List(Of VisionWorkflowItemModel)) As Task(Of ServerReplyContext)
    Dim _returnValue As ServerReplyContext
    If VisionWorkflowItemModels.Count > 0 Then
      ' Or is the non-short-circuit operator, so IsDeleted is evaluated even when
      ' IsAddedOrModified is True.
      Dim updateList As List(Of VisionWorkflowItemModel) = (From m As VisionWorkflowItemModel In VisionWorkflowItemModels
                                                            Where m.IsAddedOrModified Or m.IsDeleted).ToList

      _returnValue = Await UpdateModelListAsync("VisionWorkflowItem", updateList).ConfigureAwait(False)
      If _returnValue.Success Then
        For Each _record In updateList
          _record.AcceptAllChanges()
        Next
      End If
    Else
      _returnValue = New ServerReplyContext
    End If
    Return _returnValue
  End Function

#End Region

End Class
