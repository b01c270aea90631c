' Keeps a local SQLite copy of teacher pay scale records and passes model reads and writes to a
' remote service through the inherited base proxy helpers. Every local method works on
' tblTeacherPayScale, or on tblTeacherPayScaleMaster when UseMasterDatabase is set, so that flag
' must be set before any call. The lookup and sync methods expect the table that
' ValidateLocalTable creates. Sync writes upsert or delete rows inside one transaction per call.
' Lookups build a SELECT from LookupSQL plus a filter and a sort order, then map each row through
' ReadLookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Public Class TeacherPayScaleProxy
  Inherits TortenixBaseProxy

#Region "Constructor"

  ''' <summary>
  ''' Sets none of UseMasterDatabase, UseUnauthorisedAPIService or APIKey, so each keeps whatever
  ''' value the base class gives it.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' UseUnauthorisedAPIService defaults to True here, but to False in the Boolean-only overload
  ''' below, so the two constructors differ in that setting when it is omitted.
  ''' </summary>
  Public Sub New(ByVal APIKey As String,
                 Optional UseMaster As Boolean = False,
                 Optional UseUnauthorisedAPIService As Boolean = True)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
    Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' No API key is assigned, so APIKey keeps its base-class value.
  ''' </summary>
  Public Sub New(ByVal UseMaster As Boolean,
                 Optional UseUnauthorisedAPIService As Boolean = False)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
  End Sub

#End Region

#Region "Local Database Methods"

  ''' <summary>
  ''' ReplyObject True means the table already existed at the expected version. False means it was
  ''' dropped or was missing and has just been created empty. For example, a stored version of 0 on
  ''' an existing table leads to a drop, the create statements, and a reply of False. On any failure
  ''' Success is False and the error of the failing step is returned.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
    Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    Dim TableName As String = "tblTeacherPayScale"
    ' Existing local tables are rebuilt only when this number differs from the version stored for
    ' the table, so it has to change whenever the create SQL changes.
    Dim localTableVersion As Integer = 1
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If

    Using clsDB As New DatabaseConnection
      ' The version is read before the existence check, and a failure is converted into a Boolean
      ' reply carrying the same error.
      Dim rcTableVersion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, clsDB.Connection)
      If rcTableVersion.Success = False Then
        rc = rcTableVersion.AsServerObjectReplyContext(False)
        Return rc
      End If

      Dim rcTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, clsDB.Connection)
      If rcTableExists.Success = False Then
        Return rcTableExists
      End If

      ' Rebuilds when the versions differ or the table is missing. A missing table with a matching
      ' version still goes through the create path.
      If (Not (rcTableVersion.ReplyObject = localTableVersion)) OrElse (Not (rcTableExists.ReplyObject)) Then
        If rcTableExists.ReplyObject = True Then
          ' Dropping discards every local row, including rows whose ModifiedDateTime marks a local
          ' edit.
          Dim rcDropTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", clsDB.Connection)
          If rcDropTable.Success = False Then
            rc.Success = rcDropTable.Success
            rc.ErrorContext = rcDropTable.ErrorContext
            Return rc
          End If
        End If
        ' The create statements run in list order, and the loop stops at the first one that fails
        ' and returns its error.
        Dim sSQLs As List(Of String) = TeacherPayScaleModel.GetCreateSQLite(UseMasterDatabase)
        For Each sSQL As String In sSQLs
          Dim rcCreateTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sSQL, clsDB.Connection)
          If rcCreateTable.Success = False Then
            rc.Success = rcCreateTable.Success
            rc.ErrorContext = rcCreateTable.ErrorContext
            Return rc
          End If
        Next
        ' Tells the caller that the table was rebuilt and holds no rows.
        rc.ReplyObject = False
      End If
    End Using

    Return rc
  End Function

  ''' <summary>
  ''' Ids are stored as text and parsed with Guid.Parse, so a NULL or malformed value throws, and
  ''' TeacherPayScaleLookupAsync catches it. CByte throws OverflowException when PayScalePoint is
  ''' outside 0 to 255. CDate parses the stored date text.
  ''' </summary>
  Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKTeacherPayScaleModel
    Dim m As New LKTeacherPayScaleModel
    With m
      .TeacherPayscale = Guid.Parse(sdr("TeacherPayscale"))
      .TeacherContract = Guid.Parse(sdr("TeacherContract"))
      .EffectiveDate = CDate(sdr("EffectiveDate"))
      .PayScale = Guid.Parse(sdr("PayScale"))
      .PayScalePoint = CByte(sdr("PayScalePoint"))
    End With
    Return m
  End Function

  ''' <summary>
  ''' Returns the statement without a WHERE clause, so callers can append their filter and sort
  ''' order.
  ''' </summary>
  Public Function LookupSQL() As String
    Dim TableName As String = "tblTeacherPayScale"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    Return "Select * from " & TableName & ""
  End Function

  ''' <summary>
  ''' Wraps the single model in a one-item list, so it follows the same upsert and transaction rules
  ''' as the list version.
  ''' </summary>
  Public Async Function UpdateTeacherPayScaleToSyncAsync(RecordInSync As Boolean, TeacherPayScaleModel As TeacherPayScaleModel) As Task(Of ServerReplyContext)
    Return Await UpdateTeacherPayScaleListToSyncAsync(RecordInSync, New List(Of TeacherPayScaleModel) From {TeacherPayScaleModel})
  End Function

  ''' <summary>
  ''' Upserts each model by TeacherPayscale. RecordInSync True marks the row as matching the server:
  ''' ModifiedDateTime is cleared and LastSyncDateTime becomes now. False marks a local edit:
  ''' ModifiedDateTime becomes now and the model's LastSyncDateTime is kept. Any failure returns
  ''' early, which disposes the transaction without Commit, so SQLite rolls back every row written
  ''' earlier in the call.
  ''' </summary>
  Public Async Function UpdateTeacherPayScaleListToSyncAsync(ByVal RecordInSync As Boolean,
                                            ByVal TeacherPayScaleModels As List(Of TeacherPayScaleModel)) As Task(Of ServerReplyContext)
    Dim rc As New ServerReplyContext
    Dim TableName As String = "tblTeacherPayScale"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    Using clsDB As New DatabaseConnection
      ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so the write lock
      ' is taken at the first write rather than here.
      Using sqlTransaction As SqliteTransaction = clsDB.Connection.BeginTransaction(True)
        ' The three commands are built once per call, and their parameters are cleared and
        ' refilled for each model.
        Dim cmdCheck As New SqliteCommand("Select [TeacherPayscale] from " & TableName & " where TeacherPayscale = @TeacherPayscale", clsDB.Connection, sqlTransaction)
        cmdCheck.CommandType = CommandType.Text
        Dim cmdUpdate As New SqliteCommand("Update " & TableName & " Set [TeacherPayscale] = @TeacherPayscale,[TeacherContract] = @TeacherContract,[EffectiveDate] = @EffectiveDate,[PayScale] = @PayScale,[PayScalePoint] = @PayScalePoint,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeacherPayscale]= @TeacherPayscale", clsDB.Connection, sqlTransaction)
        cmdUpdate.CommandType = CommandType.Text
        Dim cmdInsert As New SqliteCommand("Insert into " & _
                                           TableName & _
                                           "([TeacherPayscale],[TeacherContract],[EffectiveDate],[PayScale],[PayScalePoint],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeacherPayscale,@TeacherContract,@EffectiveDate,@PayScale,@PayScalePoint,@ModifiedDateTime,@LastSyncDateTime,0)", clsDB.Connection, sqlTransaction)
        cmdInsert.CommandType = CommandType.Text
        Try
          For Each TeacherPayScaleModel As TeacherPayScaleModel In TeacherPayScaleModels
            ' Set when the check query returns any row. The id is bound with the same ToString
            ' form used on insert, so the text comparison matches.
            Dim bExists As Boolean = False
            cmdCheck.Parameters.Clear()
            cmdCheck.Parameters.AddWithValue("@TeacherPayscale", TeacherPayScaleModel.TeacherPayscale.ToString())
            Try
              Using sdrCheck As SqliteDataReader = Await cmdCheck.ExecuteReaderAsync
                While sdrCheck.Read
                  bExists = True
                End While
              End Using
            Catch ex As Exception
              rc.Success = False
              rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
              rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdCheck)
              Return rc
            End Try

            If bExists = True Then
              cmdUpdate.Parameters.Clear()
              Try
                cmdUpdate.Parameters.AddWithValue("@TeacherPayscale", TeacherPayScaleModel.TeacherPayscale.ToString())
                cmdUpdate.Parameters.AddWithValue("@TeacherContract", TeacherPayScaleModel.TeacherContract.ToString())
                ' ToLocalTime shifts a Utc value, leaves a Local value as it is, and treats an
                ' Unspecified value as UTC. The millisecond text format keeps stored dates
                ' comparable as strings.
                cmdUpdate.Parameters.AddWithValue("@EffectiveDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TeacherPayScaleModel.EffectiveDate.ToLocalTime))
                cmdUpdate.Parameters.AddWithValue("@PayScale", TeacherPayScaleModel.PayScale.ToString())
                cmdUpdate.Parameters.AddWithValue("@PayScalePoint", TeacherPayScaleModel.PayScalePoint)
                ' This branch decides whether the row is recorded as synced or as locally
                ' modified. It must stay identical to the insert branch below.
                If RecordInSync = True Then
                  cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                Else
                  cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                  cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TeacherPayScaleModel.LastSyncDateTime))
                End If
                Await cmdUpdate.ExecuteNonQueryAsync
              Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
                Return rc
              End Try
            Else
              ' New rows always get RecordDeleted = 0. The update statement never touches
              ' RecordDeleted, so a row flagged as deleted stays flagged after an update.
              Try
                cmdInsert.Parameters.Clear()
                cmdInsert.Parameters.AddWithValue("@TeacherPayscale", TeacherPayScaleModel.TeacherPayscale.ToString())
                cmdInsert.Parameters.AddWithValue("@TeacherContract", TeacherPayScaleModel.TeacherContract.ToString())
                cmdInsert.Parameters.AddWithValue("@EffectiveDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TeacherPayScaleModel.EffectiveDate.ToLocalTime))
                cmdInsert.Parameters.AddWithValue("@PayScale", TeacherPayScaleModel.PayScale.ToString())
                cmdInsert.Parameters.AddWithValue("@PayScalePoint", TeacherPayScaleModel.PayScalePoint)
                If RecordInSync = True Then
                  cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                  cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                Else
                  cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                  cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", TeacherPayScaleModel.LastSyncDateTime))
                End If
                Await cmdInsert.ExecuteNonQueryAsync
              Catch ex As Exception
                rc.Success = False
                rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
                rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdInsert)
                Return rc
              End Try
            End If
          Next
        Catch ex As Exception
          rc.Success = False
          rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
          rc.ErrorContext.AdditionalInformation = "Connection String : " & clsDB.Connection.ConnectionString
          Return rc
        End Try
        ' Reached only when every model was written without error, so the whole list is saved
        ' together or not at all.
        sqlTransaction.Commit()
      End Using
    End Using
    Return rc
  End Function

  ''' <summary>
  ''' RecordInSync True removes the row. False keeps the row with RecordDeleted = 1, which every
  ''' lookup here filters out.
  ''' </summary>
  Public Async Function DeleteTeacherPayScaleToSyncAsync(ByVal RecordInSync As Boolean, TeacherPayscale As Guid) As Task(Of ServerReplyContext)
    Dim rc As New ServerReplyContext
    Dim TableName As String = "tblTeacherPayScale"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If

    Using clsDB As New DatabaseConnection
      Using sqlTransaction As SqliteTransaction = clsDB.Connection.BeginTransaction(True)
        If RecordInSync = True Then
          Using cmdDelete As New SqliteCommand("Delete from " & TableName & " where [TeacherPayscale] = @TeacherPayscale", clsDB.Connection, sqlTransaction)
            cmdDelete.CommandType = CommandType.Text
            Try
              cmdDelete.Parameters.AddWithValue("@TeacherPayscale", TeacherPayscale.ToString())
              Await cmdDelete.ExecuteNonQueryAsync
            Catch ex As Exception
              rc.Success = False
              rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
              rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)
            End Try
          End Using
        Else
          Using cmdUpdate As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [TeacherPayscale] = @TeacherPayscale", clsDB.Connection, sqlTransaction)
            cmdUpdate.CommandType = CommandType.Text
            Try
              cmdUpdate.Parameters.AddWithValue("@TeacherPayscale", TeacherPayscale.ToString())
              Await cmdUpdate.ExecuteNonQueryAsync
            Catch ex As Exception
              rc.Success = False
              rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
              rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
            End Try
          End Using
        End If
        sqlTransaction.Commit()
      End Using
    End Using
    Return rc
  End Function

  ''' <summary>
  ''' Works like the single delete, but matches all the ids in one IN list.
  ''' </summary>
  Public Async Function DeleteTeacherPayScaleListToSyncAsync(ByVal RecordInSync As Boolean, syncTeacherPayscaleGuids As List(Of Guid)) As Task(Of ServerReplyContext)
    Dim rc As New ServerReplyContext
    Dim TableName As String = "tblTeacherPayScale"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    ' Builds a quoted, comma-separated list. For example, two ids a and b give 'a','b'.
    ' Guid.ToString uses the same text form the upsert stores, so the values match.
    Dim sGuids As String = ""
    For Each payscaleGuid In syncTeacherPayscaleGuids
      If sGuids <> "" Then
        sGuids &= ","
      End If
      sGuids &= "'" & payscaleGuid.ToString() & "'"
    Next
    Using clsDB As New DatabaseConnection
      Using sqlTransaction As SqliteTransaction = clsDB.Connection.BeginTransaction(True)
        If RecordInSync = True Then
          Using cmdDelete As New SqliteCommand("Delete from " & TableName & " where [TeacherPayscale] In (" & sGuids & ")", clsDB.Connection, sqlTransaction)
            cmdDelete.CommandType = CommandType.Text
            Try
              Await cmdDelete.ExecuteNonQueryAsync
            Catch ex As Exception
              rc.Success = False
              rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
              rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdDelete)
            End Try
          End Using
        Else
          Using cmdUpdate As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [TeacherPayscale] In (" & sGuids & ")", clsDB.Connection, sqlTransaction)
            cmdUpdate.CommandType = CommandType.Text
            Try
              Await cmdUpdate.ExecuteNonQueryAsync
            Catch ex As Exception
              rc.Success = False
              rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
              rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmdUpdate)
            End Try
          End Using
        End If
        sqlTransaction.Commit()
      End Using
    End Using
    Return rc
  End Function

  ''' <summary>
  ''' The Predicate is raw SQL placed inside parentheses before the RecordDeleted filter, so an OR
  ''' inside it cannot bypass that filter. For example, a predicate "x = 1" gives "Select * from
  ''' tblTeacherPayScale where (x = 1) and tblTeacherPayScale.RecordDeleted = 0 order by
  ''' tblTeacherPayScale.TeacherContract".
  ''' </summary>
  Public Async Function TeacherPayScaleLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTeacherPayScaleModel))
    Dim rc As New ServerLKModelListReplyContext(Of LKTeacherPayScaleModel)
    Dim oLKModelList As New List(Of LKTeacherPayScaleModel)
    Dim TableName As String = "tblTeacherPayScale"
    If UseMasterDatabase Then
      TableName = TableName & "Master"
    End If
    Dim sCriteria As String = ""
    Dim sOrderBy As String = GetLookupListSortOrder()
    ' The value from GetLookupListSortOrder is appended verbatim, so it must contain its own
    ' "order by". An empty value falls back to sorting by TeacherContract.
    If sOrderBy = "" Then
      sOrderBy = "order by " & TableName & ".TeacherContract"
    End If
    sCriteria = LookupSQL()

    If Predicate = "" Then
      sCriteria = sCriteria & " where " & TableName & ".RecordDeleted = 0 " & sOrderBy
    Else
      sCriteria = sCriteria & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sOrderBy
    End If
    Using clsDB As New DatabaseConnection
      Using cmd As SqliteCommand = New SqliteCommand(sCriteria, clsDB.Connection)
        Try
          cmd.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
            While sdr.Read
              oLKModelList.Add(ReadLookup(sdr))
            End While
          End Using
          ' ModelList is assigned only after every row has been read. A mapping error partway
          ' through leaves it unset, with Success False.
          rc.ModelList = oLKModelList
        Catch ex As Exception
          rc.Success = False
          rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
          rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
        End Try
      End Using
    End Using
    Return rc
  End Function

  ''' <summary>
  ''' Reuses the list lookup with an id predicate. Model is Nothing when no undeleted row matches,
  ''' and on failure the list error is copied.
  ''' </summary>
  Public Async Function TeacherPayScaleLookupItemAsync(TeacherPayscale As Guid) As Task(Of ServerLKModelReplyContext(Of LKTeacherPayScaleModel))
    Dim rc As New ServerLKModelReplyContext(Of LKTeacherPayScaleModel)
    Dim TableName As String = If(UseMasterDatabase, "tblTeacherPayScaleMaster", "tblTeacherPayScale")
    ' String.Format writes the Guid in its default text form, which matches how rows store the id.
    Dim rcList As ServerLKModelListReplyContext(Of LKTeacherPayScaleModel) = Await TeacherPayScaleLookupAsync(String.Format(TableName & ".TeacherPayscale = '{0}'", TeacherPayscale))
    If rcList.Success = True Then
      rc.Model = rcList.ModelList.FirstOrDefault
    Else
      rc.SetError(rcList.ErrorContext, "")
    End If
    Return rc
  End Function


  ''' <summary>
  ''' Returns every undeleted local row for the given pay scale, sorted by the lookup rules above.
  ''' </summary>
  Public Async Function TeacherPayScaleLookupByPayScaleAsync(PayScale As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherPayScaleModel))
    Dim TableName As String = If(UseMasterDatabase, "tblTeacherPayScaleMaster", "tblTeacherPayScale")
    Return Await TeacherPayScaleLookupAsync(String.Format("{0}.PayScale = '{1}'", TableName, PayScale))
  End Function

  ''' <summary>
  ''' Returns every undeleted local row for the given teacher contract.
  ''' </summary>
  Public Async Function TeacherPayScaleLookupByTeacherContractAsync(TeacherContract As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherPayScaleModel))
    Dim TableName As String = If(UseMasterDatabase, "tblTeacherPayScaleMaster", "tblTeacherPayScale")
    Return Await TeacherPayScaleLookupAsync(String.Format("{0}.TeacherContract = '{1}'", TableName, TeacherContract))
  End Function

#End Region

#Region "Model Calls"

  ''' <summary>
  ''' Sends the paging options as a query string. For example, the defaults produce
  ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000.
  ''' </summary>
  Public Async Function GetTeacherPayScaleModelListAsync(Optional ByVal IncludeArchive As Boolean = False,
                                    Optional ByVal Offset As Integer = 0,
                                    Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TeacherPayScaleModel))
    Dim Data As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    ' ConfigureAwait(False) lets the continuation run without the caller's synchronisation
    ' context, as in all the remote calls below.
    Return Await GetModelListAsync(Of TeacherPayScaleModel)("TeacherPayScale/GetTeacherPayScaleModelList", Data).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Uses the plain TeacherPayScale route with the id as its only argument, unlike the named list
  ''' routes.
  ''' </summary>
  Public Async Function GetTeacherPayScaleModelAsync(TeacherPayscale As Guid) As Task(Of ServerModelReplyContext(Of TeacherPayScaleModel))
    Dim Data As String = String.Format("TeacherPayscale={0}", TeacherPayscale)
    Return Await GetModelAsync(Of TeacherPayScaleModel)("TeacherPayScale", Data).ConfigureAwait(False)
  End Function

  Public Async Function GetTeacherPayScaleModelListByPayScaleAsync(PayScale As Guid) As Task(Of ServerModelListReplyContext(Of TeacherPayScaleModel))
    Dim Data As String = String.Format("PayScale={0}", PayScale)
    Return Await GetModelListAsync(Of TeacherPayScaleModel)("TeacherPayScale/GetTeacherPayScaleModelListByPayScale", Data).ConfigureAwait(False)
  End Function

  Public Async Function GetTeacherPayScaleModelListByTeacherContractAsync(TeacherContract As Guid) As Task(Of ServerModelListReplyContext(Of TeacherPayScaleModel))
    Dim Data As String = String.Format("TeacherContract={0}", TeacherContract)
    Return Await GetModelListAsync(Of TeacherPayScaleModel)("TeacherPayScale/GetTeacherPayScaleModelListByTeacherContract", Data).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' AcceptAllChanges runs only after the server reports success, so a failed save keeps the
  ''' model's change flags for a retry.
  ''' </summary>
  Public Async Function UpdateTeacherPayScaleModelAsync(TeacherPayScaleModel As TeacherPayScaleModel) As Task(Of ServerReplyContext)
    Dim rc As ServerReplyContext = Await UpdateModelAsync("TeacherPayScale", TeacherPayScaleModel).ConfigureAwait(False)
    If rc.Success = True Then
      TeacherPayScaleModel.AcceptAllChanges()
    End If
    Return rc
  End Function

  ''' <summary>
  ''' An empty input returns a new default reply without calling the server. Otherwise only added,
  ''' modified or deleted models are sent. A list with no changes still makes the call, with an
  ''' empty list.
  ''' </summary>
  Public Async Function UpdateTeacherPayScaleModelListAsync(TeacherPayScaleModels As List(Of TeacherPayScaleModel)) As Task(Of ServerReplyContext)
    Dim rc As ServerReplyContext
    If TeacherPayScaleModels.Count > 0 Then
      Dim sendList As List(Of TeacherPayScaleModel) = (From m In TeacherPayScaleModels Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
      rc = Await UpdateModelListAsync("TeacherPayScale", sendList).ConfigureAwait(False)
      If rc.Success = True Then
        For Each m In sendList
          ' Only the models actually sent have their change flags cleared.
          m.AcceptAllChanges()
        Next
      End If
    Else
      rc = New ServerReplyContext
    End If
    Return rc
  End Function

#End Region

  ''' <summary>
  ''' Pages through server records changed since LastSyncDateTime, using Offset and Take, and passes
  ''' the customer, owner and split mode unchanged to the base class GetToSyncAsync.
  ''' </summary>
  Public Async Function GetTeacherPayScaleToSyncAsync(ByVal LastSyncDateTime As DateTime,
                                       ByVal Offset As Integer,
                                       ByVal Take As Integer,
                                       ByVal CustomerID As Guid,
                                       ByVal Owner As Guid,
                                       ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of TeacherPayScaleModel))
    Return Await GetToSyncAsync(Of TeacherPayScaleModel)("TeacherPayScale", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
  End Function

End Class
