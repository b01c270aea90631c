' Keeps activity category records in two places: a local SQLite table and a remote service reached
' through the base proxy. The table is tblActivityCategory, or tblActivityCategoryMaster when
' UseMasterDatabase is set by a constructor. ValidateLocalTable should run before the local
' methods, since it rebuilds the table when its stored version or existence does not match. Local
' writes run in transactions and set ModifiedDateTime, LastSyncDateTime or RecordDeleted so a
' later sync can tell which rows still need sending. The remote methods build URL parameters and
' hand off to the base class, clearing each model's change flags only when the server call
' succeeds.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Gets UseMasterDatabase, APIKey, UseUnauthorisedAPIService and the request and error helpers from
''' the base proxy; every method here picks its table from UseMasterDatabase at call time.
''' </summary>
Public Class ActivityCategoryProxy
  Inherits TortenixBaseProxy

  ''' <summary>
  ''' Leaves every base setting at its default, so the non-master table and the base choice of API
  ''' service are used.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' When called with only a key, this overload selects the unauthorised API service, while the
  ''' Boolean overload below defaults it to False.
  ''' </summary>
  Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)

    MyBase.New()
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
    Me.APIKey = APIKey

  End Sub

  ''' <summary>
  ''' Sets no API key, so any remote call relies on what the base class holds.
  ''' </summary>
  Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)

    MyBase.New()
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster

  End Sub

  ''' <summary>
  ''' Returns True when the table already existed at the expected version and False when it had to
  ''' be created or rebuilt; Success is False if any step fails. Example: stored version 1 with the
  ''' table present leads to a drop, a re-create and a reply of False.
  ''' </summary>
  Public Function ValidateLocalTable() As Core.ServerObjectReplyContext(Of Boolean)

    Dim res As New ServerObjectReplyContext(Of Boolean)
    res.ReplyObject = True

    Dim TableName = "tblActivityCategory"
    If UseMasterDatabase Then TableName = TableName & "Master"

    Using xDB As New DatabaseConnection

      ' Compared with the version stored for the table; changing this value makes every existing
      ' local table be dropped and rebuilt on the next call.
      Dim LocalVersionNo As Integer = 2

      Dim VNRes = LocalDatabase.GetLocalObjectVersionNo(TableName, xDB.Connection)
      If Not VNRes.Success Then
        res = VNRes.AsServerObjectReplyContext(False)
        Return res
      End If

      Dim TableExistsRes = LocalDatabase.TableExists(TableName, xDB.Connection)
      If Not TableExistsRes.Success Then
        Return TableExistsRes
      End If

      ' Rebuilds on either a version mismatch or a missing table, so a fresh install and a schema
      ' change take the same path.
      If VNRes.ReplyObject <> LocalVersionNo OrElse Not TableExistsRes.ReplyObject Then

        If TableExistsRes.ReplyObject Then
          ' Dropping discards all local rows, including ones marked as changed that have not yet
          ' reached the server.
          Dim ExecRes = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName, xDB.Connection)
          If Not ExecRes.Success Then
            res.Success = False
            res.ErrorContext = ExecRes.ErrorContext
            Return res
          End If
        End If

        ' The model supplies one or more statements for the chosen table; they run in order and
        ' the first failure stops the loop.
        Dim lsSQL = ActivityCategoryModel.GetCreateSQLite(UseMasterDatabase)

        For Each sql In lsSQL
          Dim CreateRes = LocalDatabase.ExecuteLocalSQL(sql, xDB.Connection)
          If Not CreateRes.Success Then
            res.Success = False
            res.ErrorContext = CreateRes.ErrorContext
            Return res
          End If
        Next

        ' Tells the caller the table has just been built, so any rows it held before are gone.
        res.ReplyObject = False

      End If

    End Using

    Return res

  End Function

#Region "Look Ups"

  ''' <summary>
  ''' Shared so any query whose reader is on a row with these columns can reuse it; the key is
  ''' stored as text and Guid.Parse throws if that text is not a valid Guid.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKActivityCategoryModel

    Dim m As New LKActivityCategoryModel

    m.ActivityCategory = Guid.Parse(CStr(sdr.Item("ActivityCategory")))
    m.ActivityCategoryDsc = CStr(sdr.Item("ActivityCategoryDsc"))
    m.Archive = CBool(sdr.Item("Archive"))
    Return m

  End Function

  ''' <summary>
  ''' Has no where or order clause, so ActivityCategoryLookupAsync can append its own filter and
  ''' sort.
  ''' </summary>
  Public Function LookupSQL() As String

    Dim TableName = "tblActivityCategory"
    If UseMasterDatabase Then TableName = TableName & "Master"

    Return "Select * from " & TableName & ""
  End Function

#End Region

  ''' <summary>
  ''' Updating the list of objects and setting them in sync. This accepts a list instead of a single object as during normal processing it would result in many save requests being 
  ''' sent to the database this reduces the amount of transactions that are required.
  ''' </summary>
  Public Async Function UpdateActivityCategoryListToSyncAsync(ByVal RecordInSync As Boolean, ActivityCategoryModels As List(Of ActivityCategoryModel)) As Task(Of ServerReplyContext)

    ' Saves the whole list in one transaction, deciding for each model whether to update or insert
    ' by first checking whether its key is already present.
    Dim res As New ServerReplyContext

    Dim TableName = "tblActivityCategory"
    If UseMasterDatabase Then TableName = TableName & "Master"

    Using xDB As New DatabaseConnection

      ' Nothing is committed until the loop finishes; every early Return leaves the transaction
      ' uncommitted, so disposing it rolls back rows already written in this batch.
      Using xTR = xDB.Connection.BeginTransaction(True)

        Dim exists As Boolean
        ' The three commands are built once and reused for every model, with their parameters
        ' cleared before each use.
        Dim xSQLs = New SqliteCommand("Select [ActivityCategory] from " & TableName & " where ActivityCategory = @ActivityCategory", xDB.Connection, xTR)
        xSQLs.CommandType = CommandType.Text

        Dim xSQL = New SqliteCommand("Update " & TableName & " Set [ActivityCategory] = @ActivityCategory,[ActivityCategoryDsc] = @ActivityCategoryDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivityCategory]= @ActivityCategory", xDB.Connection, xTR)
        xSQL.CommandType = CommandType.Text

        ' New rows always start with RecordDeleted = 0, while the update statement leaves
        ' RecordDeleted unchanged, so a row already flagged as deleted keeps that flag.
        Dim xSQLi = New SqliteCommand("Insert into " & TableName & "([ActivityCategory],[ActivityCategoryDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivityCategory,@ActivityCategoryDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", xDB.Connection, xTR)
        xSQLi.CommandType = CommandType.Text

        Try

          For Each m As ActivityCategoryModel In ActivityCategoryModels
            ' Reset for each model so a match found for the previous key does not carry over.
            exists = False

            xSQLs.Parameters.Clear()
            xSQLs.Parameters.AddWithValue("@ActivityCategory", m.ActivityCategory.ToString)

            Try
              Using sdr = Await xSQLs.ExecuteReaderAsync
                ' Any returned row marks the key as present; the row's content is not read.
                While sdr.Read
                  exists = True
                End While
              End Using
            Catch ex As Exception
              res.Success = False
              res.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(xSQLs)
              Return res
            End Try

            If exists Then
              xSQL.Parameters.Clear()

              Try

                xSQL.Parameters.AddWithValue("@ActivityCategory", m.ActivityCategory.ToString)
                xSQL.Parameters.AddWithValue("@ActivityCategoryDsc", m.ActivityCategoryDsc)
                xSQL.Parameters.AddWithValue("@Archive", m.Archive)

                ' When the record is saved in sync with the server the modified date is cleared and the sync date set,
                ' otherwise the modified date is set to flag that the record should be updated on the server.
                If RecordInSync Then
                  xSQL.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                  ' Timestamps are stored as local-time text with milliseconds in a fixed
                  ' year-month-day order, so they sort as text in time order.
                  xSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                Else
                  xSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                  ' Keeps the model's earlier sync time, so the last successful sync is still
                  ' recorded while the row waits to be sent.
                  xSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                End If

                ' A failure here returns before the commit, so the batch is all or nothing.
                Await xSQL.ExecuteNonQueryAsync

              Catch ex As Exception
                res.Success = False
                res.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(xSQL)
                Return res
              End Try
            Else

              Try

                xSQLi.Parameters.Clear()
                xSQLi.Parameters.AddWithValue("@ActivityCategory", m.ActivityCategory.ToString)
                xSQLi.Parameters.AddWithValue("@ActivityCategoryDsc", m.ActivityCategoryDsc)
                xSQLi.Parameters.AddWithValue("@Archive", m.Archive)

                ' When the record is saved in sync with the server the modified date is cleared and the sync date set,
                ' otherwise the modified date is set to flag that the record should be updated on the server.
                If RecordInSync Then
                  xSQLi.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                  xSQLi.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                Else
                  xSQLi.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                  xSQLi.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                End If

                Await xSQLi.ExecuteNonQueryAsync

              Catch ex As Exception
                res.Success = False
                res.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(xSQLi)
                Return res
              End Try

            End If

          Next

        Catch ex As Exception
          ' Catches errors raised outside the per-command handlers and reports the connection
          ' string instead of a command.
          res.Success = False
          res.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          res.ErrorContext.AdditionalInformation = "Connection String : " & xDB.Connection.ConnectionString
          Return res
        End Try

        ' Reached only when every model in the list was written.
        xTR.Commit()

      End Using

    End Using

    Return res

  End Function

  ''' <summary>
  ''' Deletes a object locally or flags it as deleted so the delete can be synced to the server.
  ''' </summary>
  Public Async Function DeleteActivityCategoryToSyncAsync(ByVal RecordInSync As Boolean, ActivityCategory As Guid) As Task(Of ServerReplyContext)

    ' When the record is in sync the row is removed outright, since the server needs no notice;
    ' otherwise it is only flagged, so a later sync can send the delete.
    Dim res As New Core.ServerReplyContext

    Dim TableName = "tblActivityCategory"
    If UseMasterDatabase Then TableName = TableName & "Master"

    Using xDB As New DatabaseConnection

      Using xTR = xDB.Connection.BeginTransaction(True)

        ' Errors are stored in res and not thrown, so the caller must check Success.
        If RecordInSync Then

          Using xSQL As New SqliteCommand("Delete from " & TableName & " where [ActivityCategory] = @ActivityCategory", xDB.Connection, xTR)
            xSQL.CommandType = CommandType.Text
            Try
              xSQL.Parameters.AddWithValue("@ActivityCategory", ActivityCategory.ToString)
              Await xSQL.ExecuteNonQueryAsync
            Catch ex As Exception
              res.Success = False
              res.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(xSQL)
            End Try
          End Using

        Else

          ' The row stays in the table with RecordDeleted = 1, which hides it from the lookup
          ' queries below.
          Using xSQL As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityCategory] = @ActivityCategory", xDB.Connection, xTR)
            xSQL.CommandType = CommandType.Text
            Try
              xSQL.Parameters.AddWithValue("@ActivityCategory", ActivityCategory.ToString)
              Await xSQL.ExecuteNonQueryAsync
            Catch ex As Exception
              res.Success = False
              res.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(xSQL)
            End Try
          End Using

        End If

        xTR.Commit()

      End Using

    End Using

    Return res

  End Function

  ''' <summary>
  ''' Deletes a list of objects locally or flags them as deleted so the delete can be synced to the server.
  ''' </summary>
  Public Async Function DeleteActivityCategoryListToSyncAsync(ByVal RecordInSync As Boolean, syncActivityCategoryGuids As List(Of Guid)) As Task(Of ServerReplyContext)

    ' Applies the same choice as the single delete to many keys with one statement.
    Dim res As New Core.ServerReplyContext

    Dim TableName = "tblActivityCategory"
    If UseMasterDatabase Then TableName = TableName & "Master"

    ' Builds a comma-separated list of quoted key strings; two Guids give 'g1','g2'. Guid.ToString
    ' yields the same text form the update method stores, so the IN test matches stored keys.
    Dim deleteGuids As String = ""
    For Each oGuid As Guid In syncActivityCategoryGuids
      If deleteGuids <> "" Then deleteGuids += ","
      deleteGuids += "'" & oGuid.ToString & "'"
    Next

    Using xDB As New DatabaseConnection

      Using xTR = xDB.Connection.BeginTransaction(True)

        If RecordInSync Then

          ' One statement covers the whole list instead of one command per key.
          Using xSQL As New SqliteCommand("Delete from " & TableName & " where [ActivityCategory] In (" & deleteGuids & ")", xDB.Connection, xTR)
            xSQL.CommandType = CommandType.Text
            Try
              Await xSQL.ExecuteNonQueryAsync
            Catch ex As Exception
              res.Success = False
              res.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(xSQL)
            End Try
          End Using

        Else

          ' Flags every listed row in a single statement so all of them are sent as deletes on the
          ' next sync.
          Using xSQL As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityCategory] In (" & deleteGuids & ")", xDB.Connection, xTR)
            xSQL.CommandType = CommandType.Text
            Try
              Await xSQL.ExecuteNonQueryAsync
            Catch ex As Exception
              res.Success = False
              res.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              res.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(xSQL)
            End Try
          End Using

        End If

        xTR.Commit()

      End Using

    End Using

    Return res

  End Function


#Region "Look Ups"

  ''' <summary>
  ''' Get the list of look up items
  ''' </summary>
  Public Async Function ActivityCategoryLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKActivityCategoryModel))

    ' Returns active rows only, filtered by RecordDeleted = 0; archived rows are still returned
    ' and carry their Archive flag.
    Dim res As New ServerLKModelListReplyContext(Of LKActivityCategoryModel)
    Dim ls As New List(Of LKActivityCategoryModel)
    Dim xSQL As String

    Dim tableName As String = "tblActivityCategory"
    If UseMasterDatabase Then tableName = tableName & "Master"

    xSQL = ""

    ' A sort order from the base class takes priority; when it gives none, rows are sorted by
    ' description.
    Dim SortOrder As String = GetLookupListSortOrder()
    If SortOrder = "" Then SortOrder = "order by " & tableName & ".ActivityCategoryDsc"

    xSQL = LookupSQL()

    ' A caller's predicate is wrapped in parentheses so an OR inside it cannot escape the
    ' deleted-row filter, e.g. "A or B" becomes where (A or B) and RecordDeleted = 0.
    If Predicate = "" Then
      xSQL = xSQL & " where " & tableName & ".RecordDeleted = 0 " & SortOrder
    Else
      xSQL = xSQL & " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & SortOrder
    End If

    Using xDB As New DatabaseConnection

      ' A read with no transaction, unlike the write methods above.
      Using xSQLCmd As New SqliteCommand(xSQL, xDB.Connection)
        Try
          xSQLCmd.CommandType = CommandType.Text
          Using sdr = Await xSQLCmd.ExecuteReaderAsync
            While sdr.Read
              ls.Add(ReadLookup(sdr))
            End While
          End Using
          ' Assigned only after every row has been read, so a failure part way through returns no
          ' partial list.
          res.ModelList = ls
        Catch ex As Exception
          res.Success = False
          res.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(xSQLCmd)
        End Try
      End Using

    End Using

    Return res

  End Function

  ''' <summary>
  ''' Lookup item for a single Activity Category.
  ''' </summary>
  Public Async Function ActivityCategoryLookupItemAsync(ActivityCategory As Guid) As Task(Of ServerLKModelReplyContext(Of LKActivityCategoryModel))

    Dim res As New ServerLKModelReplyContext(Of LKActivityCategoryModel)

    Dim tableName As String = "tblActivityCategory"
    If UseMasterDatabase Then tableName = tableName & "Master"

    ' Uses the list lookup with a key predicate qualified by the table name, so the same
    ' deleted-row filter and sort apply.
    Dim lRes = Await ActivityCategoryLookupAsync(String.Format(tableName & ".ActivityCategory = '{0}'", ActivityCategory))
    If lRes.Success Then
      ' Nothing is returned when the key is absent or flagged as deleted, since the list query
      ' excludes such rows.
      res.Model = lRes.ModelList.FirstOrDefault
    Else
      res.SetError(lRes.ErrorContext, "")
    End If

    Return res

  End Function

#End Region

  ''' <summary>
  ''' Remote read with paging; the defaults give "IncludeArchive=False&amp;Offset=0&amp;Take=10000".
  ''' </summary>
  Public Async Function GetActivityCategoryModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of Models.ActivityCategoryModel))

    Dim UrlParameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    Return Await MyBase.GetModelListAsync(Of ActivityCategoryModel)("ActivityCategory/GetActivityCategoryModelList", UrlParameters).ConfigureAwait(False)

  End Function

  ''' <summary>
  ''' Uses the plain "ActivityCategory" route with the key as its only parameter.
  ''' </summary>
  Public Async Function GetActivityCategoryModelAsync(ActivityCategory As Guid) As Task(Of ServerModelReplyContext(Of Models.ActivityCategoryModel))

    Dim UrlParameters As String = String.Format("ActivityCategory={0}", ActivityCategory)
    Return Await MyBase.GetModelAsync(Of ActivityCategoryModel)("ActivityCategory", UrlParameters).ConfigureAwait(False)

  End Function

  ''' <summary>
  ''' Clears the model's change flags only after the server accepts it, so a failed save can be
  ''' retried with the changes intact.
  ''' </summary>
  Public Async Function UpdateActivityCategoryModelAsync(ByVal ActivityCategoryModel As Models.ActivityCategoryModel) As Task(Of ServerReplyContext)

    Dim res = Await MyBase.UpdateModelAsync("ActivityCategory", ActivityCategoryModel).ConfigureAwait(False)
    If res.Success Then ActivityCategoryModel.AcceptAllChanges()
    Return res

  End Function

  Public Async Function UpdateActivityCategoryModelListAsync(ActivityCategoryModels As List(Of Models.ActivityCategoryModel)) As Task(Of ServerReplyContext)

    Dim res As ServerReplyContext
    Dim lsUpdate As List(Of Models.ActivityCategoryModel)

    ' An empty list returns a new reply without contacting the server; otherwise only added,
    ' modified or deleted models are sent.
    If ActivityCategoryModels.Count > 0 Then
      lsUpdate = (From m In ActivityCategoryModels
                              Where m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
      res = Await MyBase.UpdateModelListAsync("ActivityCategory", lsUpdate).ConfigureAwait(False)
      ' Flags are cleared only on the models that were sent, and only when the whole call
      ' succeeds.
      If res.Success Then
        For Each m In lsUpdate
          m.AcceptAllChanges()
        Next
      End If
      Return res
    Else
      Return New ServerReplyContext
    End If

  End Function

  ''' <summary>
  ''' Passes paging, customer, owner and split mode to the base sync fetch under the
  ''' "ActivityCategory" name, returning models changed after LastSyncDateTime as the base class
  ''' defines it.
  ''' </summary>
  Public Async Function GetActivityCategoryToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ActivityCategoryModel))

    Return Await MyBase.GetToSyncAsync(Of ActivityCategoryModel)("ActivityCategory",
                                                                    LastSyncDateTime,
                                                                    Offset,
                                                                    Take,
                                                                    CustomerID,
                                                                    Owner,
                                                                    SyncSplitMode).ConfigureAwait(False)

  End Function

  ''' <summary>
  ''' Wraps the model in a one-item list so single and batch saves share the same upsert and
  ''' timestamp rules.
  ''' </summary>
  Public Async Function UpdateActivityCategoryToSyncAsync(RecordInSync As Boolean, ActivityCategoryModel As ActivityCategoryModel) As Task(Of ServerReplyContext)

    Return Await UpdateActivityCategoryListToSyncAsync(RecordInSync, New List(Of ActivityCategoryModel)({ActivityCategoryModel}))

  End Function

End Class
