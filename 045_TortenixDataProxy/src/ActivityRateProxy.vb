' Mirrors activity-rate records between a remote service and a local SQLite table, which is
' tblActivityRate or, when the master flag is set, tblActivityRateMaster. Every local command
' first calls ValidateLocalTable, which creates or rebuilds the table when its version in
' tblSyncTables is not 1 or the table is missing, then records the name in
' LocalDatabase.ValidatedObjectList so later calls skip the check. Server commands turn their
' arguments into query strings and pass them to GetListAsync, GetAsync or UpdateAsync. Local
' commands upsert sync models, delete rows outright or flag them in RecordDeleted, and lookups
' read rows that are not deleted through ReadLookup. The local commands report failures through
' the reply's Success and ErrorContext.
Option Strict On
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Text

Public Class ActivityRateProxy
  Inherits TortenixBaseProxy

  Public Sub New()

  End Sub

  ''' <summary>
  ''' Runs the base constructor first, then stores the given key in APIKey.
  ''' </summary>
  Public Sub New(ByVal APIKey As String)
    MyBase.New()
    Me.APIKey = APIKey
  End Sub
#Region "Local DB"

  ''' <summary>
  ''' ReplyObject is True when the table was already usable and False when this call created or
  ''' rebuilt it. On a fresh database the first call finds version -1 and no table, creates the
  ''' table, inserts its row into tblSyncTables and returns False. A second call finds the name in
  ''' ValidatedObjectList and returns True without touching the database.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

    Dim myReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    ' The "Master" suffix selects the second table. Several other methods rebuild this same name,
    ' so all of them must stay in step with it.
    Dim local_tPrefix As String = "tblActivityRate"
    If UseMasterDatabase = True Then local_tPrefix += "Master"


    ' A name is added to the list only at the end of this block. Every failure path returns
    ' earlier, so a failed validation is tried again on the next call.
    If LocalDatabase.ValidatedObjectList.Contains(local_tPrefix) = False Then

      ' This is the schema version the CREATE TABLE below produces. Change both together so that
      ' existing tables with the old version get dropped and rebuilt.
      Dim ThisVersionNo As Integer = 1

      Dim objVersionNo = LocalDatabase.GetLocalObjectVersionNo(local_tPrefix)
      If objVersionNo.Success = False Then
        ' A failed version lookup is passed back with ReplyObject False, and the table is left
        ' alone.
        myReply = objVersionNo.asServerObjectReplyContext(False)
        Return myReply
      End If
      Dim objstructure = LocalDatabase.TableExists(local_tPrefix)

      If objstructure.Success = False Then
        ' The TableExists reply is returned as it is, with its own Success, ErrorContext and
        ' ReplyObject.
        Return objstructure
      End If
      ' The table is rebuilt when the stored version differs or the table is absent. For example,
      ' with a stored version of 0 and an existing table, the table is dropped, recreated, and its
      ' tblSyncTables row is updated to 1.
      If objVersionNo.ReplyObject <> ThisVersionNo OrElse objstructure.ReplyObject = False Then
        If objstructure.ReplyObject = True Then
          ' Dropping the table discards every local row, including rows with a ModifiedDateTime
          ' that were never sent. Callers learn of the rebuild only through ReplyObject being
          ' False.
          Dim localstructure = LocalDatabase.ExecuteLocalSQL("Drop table " & local_tPrefix)

          If localstructure.Success = False Then
            myReply.Success = False
            myReply.ErrorContext = localstructure.ErrorContext
            Return myReply
          End If

        End If
        Dim cmdString As New StringBuilder
        cmdString.AppendLine("CREATE TABLE " & local_tPrefix & "(")

        ' The Guid is kept as text. Selects, updates and deletes compare it with Guid.ToString, so
        ' every writer must use that same string form.
        cmdString.AppendLine("  [ActivityRate] [text]  Not NULL Primary Key, ")

        cmdString.AppendLine("  [ActivityRateDsc] [nvarchar]  Not NULL, ")

        cmdString.AppendLine("  [ActivityRateType] [nvarchar]  Not NULL, ")

        cmdString.AppendLine("  [ActivityRateChargeBasis] [nvarchar]  Not NULL, ")

        cmdString.AppendLine("  [Archive] [bit]  Not NULL, ")
        ' This column holds the soft-delete flag. Inserts write 0, the soft-delete commands write
        ' 1, and lookups return only rows where it is 0.
        cmdString.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        ' A NULL value here marks a row that matches the server. A local edit (RecordInSync False)
        ' stamps it with the current time.
        cmdString.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        cmdString.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim localcreate = LocalDatabase.ExecuteLocalSQL(cmdString.ToString)
        If localcreate.Success = False Then
          myReply.Success = False
          myReply.ErrorContext = localcreate.ErrorContext
          Return myReply
        End If
        ' A version of -1 means tblSyncTables has no row for this table, so one is inserted.
        ' Otherwise the existing row is set to version 1. Both literals must match ThisVersionNo.
        If objVersionNo.ReplyObject = -1 Then
          localcreate = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & local_tPrefix & "',1)")
          If localcreate.Success = False Then
            myReply.Success = False
            myReply.ErrorContext = localcreate.ErrorContext
            Return myReply
          End If
        Else
          localcreate = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & local_tPrefix & "'")
          If localcreate.Success = False Then
            myReply.Success = False
            myReply.ErrorContext = localcreate.ErrorContext
            Return myReply
          End If
        End If
        ' False tells callers the table is newly created and empty.
        myReply.ReplyObject = False

      End If
      ' This line is reached both when the table was already current and after a successful
      ' rebuild.
      LocalDatabase.ValidatedObjectList.Add(local_tPrefix)

    End If
    Return myReply


  End Function


#End Region


#Region "Generic Questions"

  ''' <summary>
  ''' Maps one row of the LookupSQL result. The stored text is parsed back into a Guid, so a row
  ''' holding non-Guid text throws inside the caller's Try. The timestamp and RecordDeleted columns
  ''' are not read.
  ''' </summary>
  Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKActivityRateModel

    Dim myModel As New LKActivityRateModel With {
    .ActivityRate = Guid.Parse(CStr(sdr("ActivityRate"))),
    .ActivityRateDsc = CType(sdr("ActivityRateDsc"), String),
    .ActivityRateType = CType(sdr("ActivityRateType"), String),
    .ActivityRateChargeBasis = CType(sdr("ActivityRateChargeBasis"), String),
    .Archive = CType(sdr("Archive"), Boolean)}
    Return myModel
  End Function

  ''' <summary>
  ''' Returns the bare select with no WHERE clause, because both lookup methods append their own
  ''' WHERE. Adding one here would produce invalid SQL.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String

    Dim local_tPrefix As String = "tblActivityRate"
    If UseMasterDatabase = True Then local_tPrefix += "Master"

    Return "Select * from " & local_tPrefix



  End Function

#End Region


#Region "Server Commands"

  Public Async Function GetActivityRateListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityRateModel))

    ' The values are formatted without URL encoding, and Booleans render as True or False. For
    ' example, the call (False, 0, 50) gives "IncludeArchive=False&Offset=0&Take=50".
    Dim ObjectParams As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    Return Await GetListAsync(Of ActivityRateModel)("ActivityRate/GetActivityRateListAsync", ObjectParams, UseMaster).ConfigureAwait(False)
  End Function
  Public Async Function GetActivityRateAsync(ByVal ActivityRate As Guid, ByVal ActivityRateDependantsMask As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ActivityRateModel))

    ' The Guid is written in its default hyphenated form, and the mask is sent as a plain integer.
    Dim ObjectParams As String = String.Format("ActivityRate={0}&ActivityRateDependantsMask={1}", ActivityRate, ActivityRateDependantsMask)
    Return Await GetAsync(Of ActivityRateModel)("ActivityRate", ObjectParams, UseMaster).ConfigureAwait(False)
  End Function



  Public Async Function UpdateActivityRateAsync(ByVal ActivityRateModel As ActivityRateModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim myReply As ServerReplyContext = Await UpdateAsync(Of ActivityRateModel)("ActivityRate", ActivityRateModel, UseMaster).ConfigureAwait(False)
    ' Changes are accepted only after a successful server update. A failed update leaves the
    ' model's pending changes unaccepted.
    If myReply.Success = True Then ActivityRateModel.AcceptAllChanges()
    Return myReply
  End Function


#End Region

#Region "Local Commands"

  Public Async Function GetActivityRateToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncActivityRateModel))
    ' The rebuild flag in ValidateLocalTable's ReplyObject is forwarded to GetToSyncAsync along
    ' with the paging arguments.
    Dim tblCheck = ValidateLocalTable(UseMasterDatabase)
    If tblCheck.Success = True Then
      Return Await GetToSyncAsync(Of syncActivityRateModel)("ActivityRate", tblCheck.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    Else
      Dim myreply As New ServerLKModelListReplyContext(Of syncActivityRateModel)
      ' A failed validation becomes an error reply with an empty list. Its second argument is an
      ' empty string.
      myreply.SetError(tblCheck.ErrorContext, "")
      Return myreply
    End If


  End Function

  Public Async Function UpdateActivityRateToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityRateModel As syncActivityRateModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    ' A single model goes through the list version as a one-element list, so both paths share the
    ' same upsert logic.
    Return Await UpdateActivityRateListToSyncAsync(RecordInSync, New List(Of syncActivityRateModel) From {syncActivityRateModel}, UseMasterDatabase)
  End Function


  ''' <summary>
  ''' Upserts each model in order. A model whose Guid already exists is updated, and any other model
  ''' is inserted. RecordInSync True clears ModifiedDateTime and stamps LastSyncDateTime with the
  ''' current time. RecordInSync False stamps ModifiedDateTime with the current time and keeps the
  ''' model's LastSyncDateTime. Times are stored as "yyyy-MM-dd HH:mm", so seconds are dropped.
  ''' </summary>
  Public Async Function UpdateActivityRateListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityRateModels As List(Of syncActivityRateModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim tblCheck As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If tblCheck.Success = False Then
      Return tblCheck.ToServerReplyContext
    End If
    Dim local_tPrefix As String = "tblActivityRate"
    If UseMasterDatabase = True Then local_tPrefix += "Master"

    ' The three commands are built once and reused for every element, with their parameters
    ' cleared each time. The Finally block disposes them.
    Dim selectCmd As New SqliteCommand("Select [ActivityRate] from " & local_tPrefix & " where " & "ActivityRate" & " = @ActivityRate", LocalDatabase.LocalDatabaseConnection)
    selectCmd.CommandType = CommandType.Text
    Dim updateCmd As New SqliteCommand("Update " & local_tPrefix & " " &
                                        "Set [ActivityRate] = @ActivityRate," &
"[ActivityRateDsc] = @ActivityRateDsc," &
"[ActivityRateType] = @ActivityRateType," &
"[ActivityRateChargeBasis] = @ActivityRateChargeBasis," &
"[Archive] = @Archive," &
"[ModifiedDateTime] = @ModifiedDateTime, " &
"[LastSyncDateTime] = @LastSyncDateTime " &
                                        "Where " &
                                         " [ActivityRate]= @ActivityRate" _
                                        , LocalDatabase.LocalDatabaseConnection)
    updateCmd.CommandType = CommandType.Text

    Dim insertCmd As New SqliteCommand("Insert into " & local_tPrefix & "(" &
                                       "[ActivityRate],[ActivityRateDsc],[ActivityRateType],[ActivityRateChargeBasis],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values " &
                                       "(@ActivityRate,@ActivityRateDsc,@ActivityRateType,@ActivityRateChargeBasis,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)" _
                                       , LocalDatabase.LocalDatabaseConnection)
    insertCmd.CommandType = CommandType.Text

    Dim myReply As New ServerReplyContext
    Try


      For Each el As syncActivityRateModel In syncActivityRateModels
        Dim NeedInsert As Boolean = False
        ' On a new database the existence query is skipped, so every element goes to the INSERT.
        If LocalDatabase.IsNewDatabase = True Then
          NeedInsert = False
        Else
          selectCmd.Parameters.Clear()
          selectCmd.Parameters.AddWithValue("@ActivityRate", el.ActivityRate.ToString)
          Try


            ' If any row comes back, the Guid already exists and NeedInsert is set to True.
            Using lReader As SqliteDataReader = Await selectCmd.ExecuteReaderAsync
              While lReader.Read
                NeedInsert = True
              End While
            End Using
          Catch ex As Exception
            myReply.Success = False
            myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)
            Return myReply
          End Try

        End If

        ' A True NeedInsert routes to the UPDATE. The UPDATE leaves RecordDeleted untouched, so a
        ' row flagged as deleted stays flagged.
        If NeedInsert = True Then
          updateCmd.Parameters.Clear()

          Try
            updateCmd.Parameters.AddWithValue("@ActivityRate", el.ActivityRate.ToString)

            updateCmd.Parameters.AddWithValue("@ActivityRateDsc", el.ActivityRateDsc)

            updateCmd.Parameters.AddWithValue("@ActivityRateType", el.ActivityRateType)

            updateCmd.Parameters.AddWithValue("@ActivityRateChargeBasis", el.ActivityRateChargeBasis)

            updateCmd.Parameters.AddWithValue("@Archive", el.Archive)

            If RecordInSync = True Then
              updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else
              updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
              updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", el.LastSyncDateTime))
            End If

            ' There is no transaction. If a later element fails, the rows already written by
            ' earlier elements remain.
            Await updateCmd.ExecuteNonQueryAsync()

          Catch ex As Exception
            myReply.Success = False
            myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
            ' The method stops at the first failing element, and the reply describes that
            ' element's command.
            Return myReply
          End Try
        Else
          Try
            insertCmd.Parameters.Clear()

            insertCmd.Parameters.AddWithValue("@ActivityRate", el.ActivityRate.ToString)

            insertCmd.Parameters.AddWithValue("@ActivityRateDsc", el.ActivityRateDsc)

            insertCmd.Parameters.AddWithValue("@ActivityRateType", el.ActivityRateType)

            insertCmd.Parameters.AddWithValue("@ActivityRateChargeBasis", el.ActivityRateChargeBasis)

            insertCmd.Parameters.AddWithValue("@Archive", el.Archive)

            If RecordInSync = True Then
              insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
            Else
              insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
              insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", el.LastSyncDateTime))
            End If

            ' The INSERT always writes RecordDeleted as 0, so newly inserted rows show up in
            ' lookups.
            Await insertCmd.ExecuteNonQueryAsync()

          Catch ex As Exception
            myReply.Success = False
            myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
            Return myReply
          End Try

        End If

      Next
    Catch ex As Exception
      ' This outer catch handles exceptions that the per-command catches do not, and records the
      ' connection string as additional information.
      myReply.Success = False
      myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
      myReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
      Return myReply
    Finally
      selectCmd.Dispose()
      updateCmd.Dispose()
      insertCmd.Dispose()
    End Try
    ' The reply is returned untouched once every element is written. An empty list writes nothing.
    Return myReply

  End Function
  ''' <summary>
  ''' RecordInSync True removes the row. RecordInSync False keeps the row but sets RecordDeleted to
  ''' 1, which hides it from lookups. A Guid with no matching row affects nothing and is not
  ''' reported as an error.
  ''' </summary>
  Public Async Function DeleteActivityRateToSyncAsync(ByVal RecordInSync As Boolean, ByVal ActivityRate As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim tblCheck As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If tblCheck.Success = False Then
      Return tblCheck.ToServerReplyContext
    End If
    Dim local_tPrefix As String = "tblActivityRate"
    If UseMasterDatabase = True Then local_tPrefix += "Master"
    Dim myReply As New ServerReplyContext
    ' Both branches keep an exception inside the reply and do not rethrow it, so the method always
    ' reaches the final Return.
    If RecordInSync = True Then

      Dim cmd As New SqliteCommand("Delete from " & local_tPrefix & " where [ActivityRate] = @ActivityRate", LocalDatabase.LocalDatabaseConnection)
      Using cmd
        cmd.CommandType = CommandType.Text
        Try
          cmd.Parameters.AddWithValue("@ActivityRate", ActivityRate.ToString)
          Await cmd.ExecuteNonQueryAsync()
        Catch ex As Exception
          myReply.Success = False
          myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try

      End Using
    Else


      Dim cmd As New SqliteCommand("Update " & local_tPrefix & " Set RecordDeleted = 1 where [ActivityRate] = @ActivityRate", LocalDatabase.LocalDatabaseConnection)
      Using cmd
        cmd.CommandType = CommandType.Text
        Try
          cmd.Parameters.AddWithValue("@ActivityRate", ActivityRate.ToString)
          Await cmd.ExecuteNonQueryAsync()
        Catch ex As Exception
          myReply.Success = False
          myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try

      End Using
    End If

    Return myReply
  End Function
  ''' <summary>
  ''' Applies the same hard or soft delete as DeleteActivityRateToSyncAsync, but to a set of Guids
  ''' in one statement.
  ''' </summary>
  Public Async Function DeleteActivityRateListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncActivityRateGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

    Dim tblCheck As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If tblCheck.Success = False Then
      Return tblCheck.ToServerReplyContext
    End If
    Dim local_tPrefix As String = "tblActivityRate"
    If UseMasterDatabase = True Then local_tPrefix += "Master"
    Dim ActivityRateGuids As String = ""
    ' Builds a quoted, comma-separated list. For two Guids g1 and g2 it becomes 'g1','g2'.
    ' Guid.ToString yields only hex digits and hyphens, so the quoting stays well formed.
    For Each el As Guid In syncActivityRateGuids
      If ActivityRateGuids <> "" Then ActivityRateGuids += ","
      ActivityRateGuids += "'" & el.ToString & "'"
    Next

    Dim myReply As New ServerReplyContext
    If RecordInSync = True Then

      ' The IN list is written into the SQL text, so this command has no parameters to add.
      Dim cmd As New SqliteCommand("Delete from " & local_tPrefix & " where [ActivityRate] In (" & ActivityRateGuids & ")", LocalDatabase.LocalDatabaseConnection)
      Using cmd
        cmd.CommandType = CommandType.Text
        Try

          Await cmd.ExecuteNonQueryAsync()
        Catch ex As Exception
          myReply.Success = False
          myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try

      End Using
    Else


      Dim cmd As New SqliteCommand("Update " & local_tPrefix & " Set RecordDeleted = 1 where [ActivityRate] In (" & ActivityRateGuids & ")", LocalDatabase.LocalDatabaseConnection)
      Using cmd
        cmd.CommandType = CommandType.Text
        Try
          Await cmd.ExecuteNonQueryAsync()
        Catch ex As Exception
          myReply.Success = False
          myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try

      End Using
    End If
    Return myReply
  End Function

#End Region

#Region "LK Command"
  ''' <summary>
  ''' Predicate is inserted verbatim inside parentheses and combined with RecordDeleted = 0. For
  ''' example, "Archive = 0" gives "Select * from tblActivityRate where (Archive = 0) and
  ''' tblActivityRate.RecordDeleted = 0 order by tblActivityRate.ActivityRateDsc".
  ''' </summary>
  Public Async Function ActivityRateLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKActivityRateModel))
    Dim myReply As New ServerLKModelListReplyContext(Of LKActivityRateModel)
    Dim tblCheck As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim local_tPrefix As String = "tblActivityRate"
    If UseMasterDatabase = True Then local_tPrefix += "Master"
    If tblCheck.Success = True Then
      Dim myCommand As String = ""
      ' A non-empty sort order is appended as it is, so it must include the "order by" keywords
      ' itself.
      Dim myorder As String = GetLookupListSortOrder()

      ' The order is qualified with the table name, so it also works on the Master table.
      If myorder = "" Then myorder = "order by " & local_tPrefix & ".ActivityRateDsc"
      myCommand = LookupSQL(UseMasterDatabase)

      If Predicate = "" Then
        myCommand += " where " & local_tPrefix & ".RecordDeleted = 0 " & myorder
      Else
        myCommand += " where (" & Predicate & ") and " & local_tPrefix & ".RecordDeleted = 0 " & myorder
      End If

      Dim cmd As New SqliteCommand(myCommand, LocalDatabase.LocalDatabaseConnection)
      Using cmd
        Try
          cmd.CommandType = CommandType.Text

          Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
            While sdr.Read
              ' Rows are added in query order to the reply's existing ModelList.
              myReply.ModelList.Add(ReadLookup(sdr))
            End While
          End Using

        Catch ex As Exception
          myReply.Success = False
          myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
        End Try
      End Using
    Else
      ' When validation fails, no query runs, and the reply carries the validation error.
      myReply.Success = False
      myReply.ErrorContext = tblCheck.ErrorContext
    End If
    Return myReply
  End Function

  ''' <summary>
  ''' Looks up one non-deleted row by Guid, embedded as text through String.Format. When nothing
  ''' matches, Model is never assigned and Success is not changed. The primary key allows at most
  ''' one row, so the loop assigns Model at most once.
  ''' </summary>
  Public Async Function ActivityRateLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKActivityRateModel))
    Dim tblCheck As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If tblCheck.Success = False Then Return New ServerLKModelReplyContext(Of LKActivityRateModel) With {.Success = False, .ErrorContext = tblCheck.ErrorContext}
    Dim local_tPrefix As String = "tblActivityRate"
    If UseMasterDatabase = True Then local_tPrefix += "Master"
    Dim myReply As New ServerLKModelReplyContext(Of LKActivityRateModel)
    Dim cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ActivityRate = '{0}' and " & local_tPrefix & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
    Using cmd
      Try
        cmd.CommandType = CommandType.Text
        Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
          While sdr.Read
            myReply.Model = ReadLookup(sdr)
          End While
        End Using

      Catch ex As Exception
        myReply.Success = False
        myReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
        myReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
      End Try

    End Using
    Return myReply

  End Function

#End Region


End Class
